''' <summary>
''' Renders a statistics tile as static HTML in a second layout: an icon, a title heading over the
''' main value, and a bottom link line holding the sub-value. Build sets only HTML; Script and
''' FunctionCall are not produced and no script files are listed.
''' </summary>
<Serializable()>
Public Class dbStatsLabelTemplate2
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
    Public Property FeatureIcon As dbIconInfo = Nothing
    Public Property MainTitle As String
    Public Property MainValue As String
    Public Property SubValueTitle As String
    Public Property SubValue As String
    Public Property TrendIcon As dbIconInfo = Nothing
    Public Property Description As String = ""
    ''' <summary>
    ''' Mapped to a bg- class by swapping underscores for hyphens, e.g. blue_darker gives
    ''' bg-blue-darker.
    ''' </summary>
    Public Property Color As ColorScheme = ColorScheme.green_lighter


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


        Dim HTMLBuilder As New Text.StringBuilder

        HTMLBuilder.AppendLine("<div class=""col-md-3 col-sm-6"">")
        HTMLBuilder.AppendLine("    <div class=""widget widget-stats bg-" & Replace(Color.ToString, "_", "-") & """>")
        ' A supplied icon is drawn at full opacity without the large-icon class; the default globe
        ' uses the large class instead.
        If Not FeatureIcon Is Nothing Then
            HTMLBuilder.AppendLine("        <div class=""stats-icon"" style=""opacity: 1""><i class=""" & FeatureIcon.IconName & """></i></div>")
        Else
            HTMLBuilder.AppendLine("        <div class=""stats-icon stats-icon-lg""><i class=""fa fa-globe fa-fw""></i></div>")
        End If
        HTMLBuilder.AppendLine("        <div class=""stats-info"">")
        HTMLBuilder.AppendLine("            <h4>" & MainTitle & "</h4>")
        HTMLBuilder.AppendLine("            <p>" & MainValue & "</p>")
        HTMLBuilder.AppendLine("        </div>")
        ' The link points at javascript:void(0), so clicking it does nothing.
        HTMLBuilder.AppendLine("        <div class=""stats-link"">")
        ' Trim treats Nothing as empty, so a missing SubValue also takes the else branch. When
        ' SubValue has text the link reads "SubValueTitle : SubValue", e.g. "Growth : 4%", with
        ' the trend icon appended if set.
        If (Trim(SubValue) <> "") Then
            If Not TrendIcon Is Nothing Then
                HTMLBuilder.AppendLine("            <a href=""javascript:void(0);"">" & SubValueTitle & " : " & SubValue & "<i class=""" & TrendIcon.IconName & """></i></a>")
            Else
                HTMLBuilder.AppendLine("            <a href=""javascript:void(0);"">" & SubValueTitle & " : " & SubValue & "</a>")
            End If
        Else
            ' With a blank SubValue only spaces and that blank value are written, so SubValueTitle
            ' and TrendIcon are not shown.
            HTMLBuilder.AppendLine("            <a href=""javascript:void(0);"">  " & SubValue & "</a>")
        End If

        HTMLBuilder.AppendLine("        </div>")
        HTMLBuilder.AppendLine("    </div>")
        HTMLBuilder.AppendLine("</div>")

        Return HTMLBuilder.ToString
    End Function

End Class
