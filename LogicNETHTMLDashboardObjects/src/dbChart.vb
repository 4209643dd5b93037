''' <summary>
''' Describes a dashboard chart as a list of series definitions plus x and y axis field names and
''' titles. Build hands the actual work to one of four renderer objects. Series are added with the
''' AddSeries overloads as field series, or with AddSeriesValue as value series. ChartTypeInternal
''' combines the explicit ChartType with the series types to pick the renderer. Each renderer gets
''' the data source and a reference back to this object, so it can read the series and titles from
''' it.
''' </summary>
<Serializable()> _
Public Class dbChart
    Inherits dbChartBase

#Region "Properties"

    ''' <summary>
    ''' Backing fields hold only explicitly set titles; the getters below compute the fallback
    ''' titles.
    ''' </summary>
    Private _xAxisTitle As String
    Private _yAxisTitle As String

    <Serializable()> _
    Public Class dbSeriesDef
        Public Property FieldName() As String
        Public Property FieldType() As SeriesFieldType
        Public Property Title() As String
        Public Property Type() As SeriesType

    End Class

    Public Enum SeriesFieldType
        Field
        Value
    End Enum

    Public Enum SeriesType
        Column
        Line
        Area
        Pie
        bar
        doughnut
        SemiPie
        pyramid
        funnel
        bubble
        scatter
        stackingColumn
        stackingBar
        stepline
        spline
        stepArea
        splineArea
        stackingArea
        stackingArea100
        stackingSplineArea
        stackingSplineArea100
        hiloopenclose
        candle
        polar
    End Enum

    ''' <summary>
    ''' Order of addition is kept, and ChartTypeInternal scans it front to back.
    ''' </summary>
    Public Property SeriesDef As New List(Of dbSeriesDef)
    Public Property xAxisFieldName As String
    Public Property xAxisTitle As String
        Get
            ' Whitespace-only titles count as unset, so the field name or the fixed word "Data" is
            ' used instead.
            If Trim(_xAxisTitle) <> "" Then
                Return _xAxisTitle
            ElseIf Trim(xAxisFieldName) <> "" Then
                Return GetFormatedDisplayText(xAxisFieldName)
            Else
                Return "Data"
            End If
        End Get
        Set(value As String)
            _xAxisTitle = value
        End Set
    End Property

    Public Property yAxisFieldName As String
    Public Property yAxisTitle As String
        Get
            ' The same fallback chain as xAxisTitle, ending in "Value" when neither title nor
            ' field is set.
            If Trim(_yAxisTitle) <> "" Then
                Return _yAxisTitle
            ElseIf Trim(yAxisFieldName) <> "" Then
                Return GetFormatedDisplayText(yAxisFieldName)
            Else
                Return "Value"
            End If
        End Get
        Set(value As String)
            _yAxisTitle = value
        End Set
    End Property

    ''' <summary>
    ''' Turns a raw field name into a caption. Underscores and hyphens become spaces, brackets,
    ''' angle brackets and parentheses are dropped, and the result is proper-cased. For example,
    ''' "[unit-price]" becomes "unit price" and then "Unit Price".
    ''' </summary>
    Private Function GetFormatedDisplayText(Value As String) As String
        Value = Replace(Value, "_", " ", 1, -1, CompareMethod.Text)
        Value = Replace(Value, "-", " ", 1, -1, CompareMethod.Text)
        Value = Replace(Value, "[", "", 1, -1, CompareMethod.Text)
        Value = Replace(Value, "]", "", 1, -1, CompareMethod.Text)
        Value = Replace(Value, "<", "", 1, -1, CompareMethod.Text)
        Value = Replace(Value, ">", "", 1, -1, CompareMethod.Text)
        Value = Replace(Value, "(", "", 1, -1, CompareMethod.Text)
        Value = Replace(Value, ")", "", 1, -1, CompareMethod.Text)
        Return StrConv(Value, VbStrConv.ProperCase)
    End Function
    Public Sub New()
        ' Keeps any ID already set; otherwise makes "c_" plus a 32-digit hex GUID with no hyphens.
        If Trim(_ID) = "" Then _ID = "c_" & System.Guid.NewGuid.ToString("N")
        IsBaseChart = True
    End Sub

    Public Sub AddSeries(FieldName As String, Type As SeriesType)
        Dim s As New dbSeriesDef
        s.FieldName = FieldName
        s.FieldType = SeriesFieldType.Field
        s.Title = FieldName
        s.Type = Type
        SeriesDef.Add(s)
    End Sub
    Public Sub AddSeries(FieldName As String, Title As String, Type As SeriesType)
        Dim s As New dbSeriesDef
        s.FieldName = FieldName
        s.Title = Title
        s.FieldType = SeriesFieldType.Field
        s.Type = Type
        SeriesDef.Add(s)
    End Sub
    ''' <summary>
    ''' Same as AddSeries, but marks the series as a value, which makes IsValueSeries and IsLabel
    ''' return True.
    ''' </summary>
    Public Sub AddSeriesValue(FieldName As String, Title As String, Type As SeriesType)
        Dim s As New dbSeriesDef
        s.FieldName = FieldName
        s.FieldType = SeriesFieldType.Value
        s.Title = Title
        s.Type = Type
        SeriesDef.Add(s)
    End Sub

    ''' <summary>
    ''' The special types PivotChart, sparkline and grid always win. With no series, Auto maps to
    ''' Column and any other type passes through. Once series exist, ChartType is ignored: any Line
    ''' or Area series gives Line, which is checked before Pie. So a Pie series plus a Line series
    ''' gives Line, and Pie-only gives Pie. Anything else, including all-Column series, gives bar.
    ''' </summary>
    Friend ReadOnly Property ChartTypeInternal() As dbChartBase.dbChartType
        Get
            If ChartType = dbChartBase.dbChartType.PivotChart Then Return dbChartBase.dbChartType.PivotChart
            If ChartType = dbChartBase.dbChartType.sparkline Then Return dbChartBase.dbChartType.sparkline
            If ChartType = dbChartBase.dbChartType.grid Then Return dbChartBase.dbChartType.grid
            If Me.SeriesDef.Count = 0 Then
                If ChartType = dbChartBase.dbChartType.Auto Then
                    Return dbChartBase.dbChartType.Column
                Else
                    Return ChartType
                End If
            End If
            For Each D In SeriesDef
                If D.Type = SeriesType.Line Or D.Type = SeriesType.Area Then Return dbChartBase.dbChartType.Line
            Next
            For Each D In SeriesDef
                If D.Type = SeriesType.Pie Then Return dbChartBase.dbChartType.Pie
            Next

            Return dbChartBase.dbChartType.bar
        End Get

    End Property

    Public ReadOnly Property IsValueSeries() As Boolean
        Get
            If SeriesDef.Count = 0 Then Return False
            For Each D In SeriesDef
                If D.FieldType = SeriesFieldType.Value Then Return True
            Next
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Uses the same test as IsValueSeries, so the two always agree.
    ''' </summary>
    Public ReadOnly Property IsLabel() As Boolean
        Get
            If SeriesDef.Count = 0 Then Return False
            For Each D In SeriesDef
                If D.FieldType = SeriesFieldType.Value Then Return True
            Next
            Return False
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The renderer created by the last Build call; it is replaced on every call.
    ''' </summary>
    Private dbChartObject As dbChartBase

    ''' <summary>
    ''' Call after the series, types and DataSource are set, because the renderer choice and its
    ''' inputs are read only at this point.
    ''' </summary>
    Public Overrides Sub Build()

        Select Case ChartTypeInternal
            Case dbChartBase.dbChartType.PivotChart
                dbChartObject = New SyncfusionPivotChart
                With dbChartObject
                    .PivotChartType = PivotChartType
                    .DataSource = DataSource
                    .BaseChart = Me
                    .Build()
                End With
            Case dbChartBase.dbChartType.sparkline
                dbChartObject = New SyncfusionSparkline
                With dbChartObject
                    .DataSource = DataSource
                    .BaseChart = Me
                    .Build()
                End With
            Case dbChartBase.dbChartType.grid
                dbChartObject = New SyncfusionGrid
                With dbChartObject
                    .DataSource = DataSource
                    .BaseChart = Me
                    .Build()
                End With

            ' Only the general chart renderer receives LabelRotation and Style.
            Case Else
                dbChartObject = New SyncfusionChart
                With dbChartObject
                    .DataSource = DataSource
                    .BaseChart = Me
                    .LabelRotation = LabelRotation
                    .Style = GetStyle()
                    .Build()
                End With
        End Select
    End Sub

    Private Function GetStyle() As ChartStyles
        ' The renderer's Style is therefore set to Nothing.
        Return Nothing
    End Function
End Class
