' Stores chart values as a grid of doubles keyed by series and label, both ignoring case, and
' remembers the order in which labels first appeared. Only the Point setter fills the collections;
' reading Point adds nothing and returns 0 for a missing cell.
Option Compare Text
Public Class ChartPointsInfo

    Public Class DataInfo

        Public Property FieldName() As String
        Public Property Text() As String
    End Class
    Public Property MaxValue As Double

    Private DicPoints As New Dictionary(Of String, Dictionary(Of String, Double))(StringComparer.CurrentCultureIgnoreCase)
    ''' <summary>
    ''' Each label maps to its first-write position, so writing "Jan", "Feb", then "Jan" again gives
    ''' Jan 0 and Feb 1; this one list is shared by every series.
    ''' </summary>
    Private DicLabels As New Dictionary(Of String, Integer)(StringComparer.CurrentCultureIgnoreCase)
    Public Property xLabel() As String = ""
    Public Property yLabel() As String = ""

    ''' <summary>
    ''' Uses the default case-sensitive comparer, so look entries up with the casing the series was
    ''' first written in.
    ''' </summary>
    Private _SeriesInfo As New Dictionary(Of String, DataInfo)

    Default Public Property Point(ByVal Label As String, ByVal Series As String) As Double

        Get

            If DicPoints.ContainsKey(Series) = True Then

                If DicPoints(Series).ContainsKey(Label) = True Then
                    Return DicPoints(Series)(Label)
                Else
                    Return 0
                End If
            Else

                Return 0
            End If


        End Get
        Set(ByVal value As Double)

            If DicLabels.ContainsKey(Label) = False Then DicLabels.Add(Label, DicLabels.Count)


            If DicPoints.ContainsKey(Series) = False Then
                DicPoints.Add(Series, New Dictionary(Of String, Double)(StringComparer.CurrentCultureIgnoreCase))
                _SeriesInfo.Add(Series, New DataInfo With {.FieldName = Series,
                                                           .Text = Series})
            End If


            If DicPoints(Series).ContainsKey(Label) = False Then DicPoints(Series).Add(Label, 0R)


            DicPoints(Series)(Label) = value

        End Set
    End Property

    ''' <summary>
    ''' Turns underscores and hyphens into spaces, drops brackets, then proper-cases, so
    ''' "net_sales-(EU)" becomes "Net Sales Eu".
    ''' </summary>
    Private Function GetFormatedDisplayText(ByVal Value As String) As String


        Value = Replace(Value, "_", " ")
        Value = Replace(Value, "-", " ")
        Value = Replace(Value, "[", "")
        Value = Replace(Value, "]", "")
        Value = Replace(Value, "<", "")
        Value = Replace(Value, ">", "")
        Value = Replace(Value, "(", "")
        Value = Replace(Value, ")", "")
        Return StrConv(Value, VbStrConv.ProperCase)

    End Function
    Public ReadOnly Property Labels() As Dictionary(Of String, Integer)

        Get

            Return DicLabels

        End Get
    End Property
    ''' <summary>
    ''' The argument is used as a series key and, unlike Point, an unknown key throws
    ''' KeyNotFoundException.
    ''' </summary>
    Public ReadOnly Property Value(ByVal Label As String) As Dictionary(Of String, Double)

        Get

            Return DicPoints(Label)

        End Get
    End Property

    ''' <summary>
    ''' Returns the live dictionary, so entries added through it are not registered in Labels or
    ''' SeriesInfo.
    ''' </summary>
    Public ReadOnly Property Series() As Dictionary(Of String, Dictionary(Of String, Double))

        Get
            Return DicPoints
        End Get
    End Property

    Public ReadOnly Property SeriesInfo() As Dictionary(Of String, DataInfo)

        Get
            Return _SeriesInfo
        End Get
    End Property

End Class
