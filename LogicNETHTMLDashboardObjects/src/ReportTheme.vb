' Serializable theme style classes whose ToString methods turn whichever properties are set into
' text fragments, skipping Nothing values so that only assigned styles reach the output. The page,
' page-title and stats-label classes join BackgroundStyle, BorderStyle and FontStyle fragments
' directly. The chart title and legend classes join Chart*Style fragments as comma-separated
' entries on separate lines, like textAlignment. TableStyleSettings and PageStyles only hold
' settings, and the table constructor fills in defaults.
Imports System.Text

''' <summary>
''' Each non-null side adds "name: value; " in the fixed order All, Top, Left, bottom, Right, so the
''' shorthand comes before any single side. For example, All="5px" and Top="0" give "margin: 5px;
''' margin-top: 0; ", where the later margin-top entry takes effect over the shorthand for that
''' side.
''' </summary>
<Serializable()> Public Class MarginStyle
    Public Property All As String = Nothing
    Public Property Top As String = Nothing
    Public Property Left As String = Nothing
    Public Property bottom As String = Nothing
    Public Property Right As String = Nothing

    ''' <summary>
    ''' Returns an empty string when every side is Nothing.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim b As New StringBuilder
        If All IsNot Nothing Then b.Append("margin: " & All.ToString & "; ")
        If Top IsNot Nothing Then b.Append("margin-top: " & Top.ToString & "; ")
        If Left IsNot Nothing Then b.Append("margin-left: " & Left.ToString & "; ")
        If bottom IsNot Nothing Then b.Append("margin-bottom: " & bottom.ToString & "; ")
        If Right IsNot Nothing Then b.Append("margin-right: " & Right.ToString & "; ")

        Return b.ToString
    End Function
End Class
<Serializable()> Public Class ChartAxisStyles
    Public Property Font As ChartFontStyle
    Public Property TitleFont As ChartFontStyle
    Public Property MajorGridLineColor As String
    Public Property MinorGridLineColor As String

    ''' <summary>
    ''' Emits only the axis font fragment. The title font comes from TitleFontStr, and the grid line
    ''' colours are not written by either method.
    ''' </summary>
    Public Overrides Function ToString() As String
        If Font IsNot Nothing Then
            Return Font.ToString
        Else
            Return ""
        End If
    End Function

    Public Function TitleFontStr() As String
        If TitleFont IsNot Nothing Then
            Return TitleFont.ToString
        Else
            Return ""
        End If
    End Function
End Class
<Serializable()> Public Class ChartTitleStyles
    Public Enum ChartTitleAlignment
        Left = 0
        Center = 1
        Right = 2
    End Enum

    Public Property Alignment As ChartTitleAlignment = ChartTitleAlignment.Left
    Public Property Background As ChartBackgroundStyle
    Public Property Border As ChartBorderStyle
    Public Property Font As ChartFontStyle

    ''' <summary>
    ''' A comma is added only when text is already present, so the result never starts with one.
    ''' Because AppendLine ends each part with a newline, each comma appears at the start of the
    ''' next line.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim t As New StringBuilder
        If Font IsNot Nothing Then
            t.AppendLine(Font.ToString)
        End If
        If Border IsNot Nothing Then
            If t.Length > 0 Then t.Append(",")
            t.AppendLine(Border.ToString)
        End If
        If Background IsNot Nothing Then
            If t.Length > 0 Then t.Append(",")
            t.AppendLine(Background.ToString)
        End If

        ' The three defined alignments map to "near", "center" and "far". With Font, Border and
        ' Background all Nothing, the result is just " textAlignment: ""near""" plus a newline for
        ' the default Left, with no comma.
        Select Case Alignment
            Case ChartTitleAlignment.Left
                If t.Length > 0 Then t.Append(",")
                t.AppendLine(" textAlignment: ""near""")
            Case ChartTitleAlignment.Center
                If t.Length > 0 Then t.Append(",")
                t.AppendLine(" textAlignment: ""center""")
            Case ChartTitleAlignment.Right
                If t.Length > 0 Then t.Append(",")
                t.AppendLine(" textAlignment: ""far""")
        End Select

        Return t.ToString
    End Function
End Class
<Serializable()> Public Class ChartLegendStyles
    Public Property Background As ChartBackgroundStyle
    Public Property Border As ChartBorderStyle
    Public Property Font As ChartFontStyle
    Public Property TitleFont As ChartFontStyle

    ''' <summary>
    ''' Same comma-joining as the title styles but with no alignment entry. TitleFont is left out
    ''' here and is read through TitleFontStr instead.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim t As New StringBuilder
        If Font IsNot Nothing Then
            t.AppendLine(Font.ToString)
        End If
        If Border IsNot Nothing Then
            If t.Length > 0 Then t.Append(",")
            t.AppendLine(Border.ToString)
        End If
        If Background IsNot Nothing Then
            If t.Length > 0 Then t.Append(",")
            t.AppendLine(Background.ToString)
        End If
        Return t.ToString
    End Function

    Public Function TitleFontStr() As String
        If TitleFont IsNot Nothing Then
            Return TitleFont.ToString
        Else
            Return ""
        End If
    End Function
End Class
<Serializable()> Public Class PageStyles
    Public Property Background As BackgroundStyle
    Public Property Title As PageTitleStyles
End Class
<Serializable()> Public Class PageTitleStyles
    Public Property Background As BackgroundStyle
    Public Property Border As BorderStyle
    Public Property Font As FontStyle

    ''' <summary>
    ''' Appends the Font, Border and Background fragments in that order with no separator between
    ''' them, and returns an empty string when all three are Nothing.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim t As New StringBuilder
        If Font IsNot Nothing Then
            t.Append(Font.ToString)
        End If
        If Border IsNot Nothing Then
            t.Append(Border.ToString)
        End If
        If Background IsNot Nothing Then
            t.Append(Background.ToString)
        End If
        Return t.ToString
    End Function
End Class


<Serializable()> Public Class TableStyleSettings
    ''' <summary>
    ''' Starts with a fresh BackgroundStyle and all four flags set to True, while Font stays Nothing
    ''' until it is assigned.
    ''' </summary>
    Sub New()
        Me.Background = New BackgroundStyle
        Me.Striped = True
        Me.Hover = True
        Me.Border = True
        Me.Condensed = True
    End Sub
    Public Property Background As BackgroundStyle
    Public Property Font As FontStyle
    Public Property Striped As Boolean
    Public Property Hover As Boolean
    Public Property Border As Boolean
    Public Property Condensed As Boolean
End Class
<Serializable()> Public Class StatsLabelStyleSettings
    Public Property Background As BackgroundStyle
    Public Property Border As BorderStyle
    Public Property Font As FontStyle
    Public Property SubFont As FontStyle
    Public Property IconSize As String
    Public Property Background_Temp4 As BackgroundStyle
    Public Property Border_Temp4 As BorderStyle
    Public Property Font_Temp4 As FontStyle
    Public Property SubFont_Temp4 As FontStyle

    Public Property Template As dbLabelTemplateType = dbLabelTemplateType.Auto


    ''' <summary>
    ''' Only the plain Font, Border and Background are written, in that order with no separator.
    ''' SubFont, IconSize, Template and the _Temp4 variants are not included in this string.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim b As New StringBuilder
        If Font IsNot Nothing Then
            b.Append(Font.ToString())
        End If
        If Border IsNot Nothing Then
            b.Append(Border.ToString())
        End If
        If Background IsNot Nothing Then
            b.Append(Background.ToString())
        End If
        Return b.ToString
    End Function
End Class
