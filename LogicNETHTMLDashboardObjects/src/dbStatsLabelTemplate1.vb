' Renders one statistics tile as static HTML: a coloured box with an icon, a title, a main number,
' a caption and a sub-value with an optional description and trend icon. Build only sets HTML, so
' Script and FunctionCall are not produced here and no script files are added.
Imports System.Text
Public Class dbStatsLabelTemplate1
    Inherits dbObjectBase


    Public Enum ColorScheme As Integer
        orange
        orange_lighter
        orange_darker

        blue
        blue_lighter
        blue_darker

        green
        green_lighter
        green_darker

        silver
        silver_lighter
        silver_darker

        black
        black_lighter
        black_darker

        grey
        grey_lighter
        grey_darker

        red
        red_lighter
        red_darker

        aqua
        aqua_lighter
        aqua_darker

        yellow
        yellow_lighter
        yellow_darker

        purple
        purple_darker
        purple_lighter

    End Enum
    ''' <summary>
    ''' When Nothing, ToHTML draws a default globe icon.
    ''' </summary>
    Public Property FeatureIcon As dbIconInfo = Nothing
    Public Property MainTitle As String
    Public Property MainValue As String
    Public Property SubValueTitle As String
    Public Property SubValue As String
    Public Property TrendIcon As dbIconInfo = Nothing
    Public Property Description As String = ""
    ''' <summary>
    ''' The enum name becomes the tile's background class with underscores turned into hyphens, so
    ''' green_lighter gives bg-green-lighter.
    ''' </summary>
    Public Property Color As ColorScheme = ColorScheme.green_lighter

    Public Overrides Function ToString() As String

        ' Falls back to the type name when Name is empty or only spaces.
        If Trim(Name) <> "" Then
            Return Name
        End If

        Return "dbStatsLabelTemplate1"

    End Function
    Public Overrides Sub Build()

        HTML = ToHTML()


    End Sub

    Private Function ScriptFunctionCalls() As String

        Return ""

    End Function

    Private Function GenarateScript() As String
        Return ""

    End Function
    Private Function ToHTML() As String


        Dim HTMLBuilder As New StringBuilder

        HTMLBuilder.AppendLine("<div class=""col-md-3 col-sm-6"">")
        HTMLBuilder.AppendLine("    <div class=""widget widget-stats bg-" & Replace(Color.ToString, "_", "-") & """>")
        If Not FeatureIcon Is Nothing Then
            HTMLBuilder.AppendLine("        <div class=""stats-icon stats-icon-lg""><i class=""" & FeatureIcon.IconName & """></i></div>")
        Else
            HTMLBuilder.AppendLine("        <div class=""stats-icon stats-icon-lg""><i class=""fa fa-globe fa-fw""></i></div>")
        End If
        HTMLBuilder.AppendLine("        <div class=""stats-title"">" & MainTitle & "</div>")
        HTMLBuilder.AppendLine("        <div class=""stats-number"">" & MainValue & "</div>")
        HTMLBuilder.AppendLine("        <div class=""stats-desc"">" & SubValueTitle & "</div>")
        ' This div is left open so the optional trend icon lands inside it. Description is added
        ' in parentheses only when non-blank: SubValue "12" with Description "vs last week" gives
        ' "12(vs last week)".
        HTMLBuilder.AppendLine("        <div class=""stats-desc"">" & SubValue & If(Trim(Description) <> "", "(" & Description & ")", ""))

        If (Not TrendIcon Is Nothing) Then
            HTMLBuilder.Append("                <i class=""" & TrendIcon.IconName & """ aria-hidden=""true""></i>")

        End If

        ' Closes the sub-value div; Append keeps it on the same output line as the trend icon.
        HTMLBuilder.Append("            </div>")
        HTMLBuilder.AppendLine("    </div>")
        HTMLBuilder.AppendLine("</div>")

        Return HTMLBuilder.ToString
    End Function

End Class
