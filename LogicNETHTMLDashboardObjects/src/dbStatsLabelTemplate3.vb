' Renders one fixed-width statistics panel: a coloured heading with an icon, the main value and
' title, and a footer with the sub value, description and optional trend icon. Build only produces
' HTML, and both script helpers return empty strings, so the object adds no script of its own.
Option Strict Off
Imports System.Text

Public Class dbStatsLabelTemplate3
    Inherits dbObjectBase


    Public Enum ColorScheme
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
    Public Property Color As ColorScheme = dbStatsLabelTemplate3.ColorScheme.green_lighter
    ''' <summary>
    ''' Falls back to the type name when Name is blank or only whitespace, since Trim reduces such
    ''' names to "".
    ''' </summary>
    Public Overrides Function ToString() As String

        If Trim(Name) <> "" Then Return Name Else Return "dbStatsLabelTemplate3"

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

        Dim SB As New StringBuilder


        ' The width is fixed at col-md-3 col-sm-6, unlike dbStatsLabel, which picks it from
        ' ContainerType.
        SB.AppendLine("<div class=""col-md-3 col-sm-6"">")
        ' Enum names map to CSS classes by swapping underscores for hyphens, e.g. green_lighter
        ' gives bg-green-lighter.
        SB.AppendLine("    <div class=""panel bg-" + Replace(Color.ToString(), "_", "-") + """>")
        SB.AppendLine("        <div class=""panel-heading"" style=""color:white"">")
        SB.AppendLine("            <div class=""row"">")
        SB.AppendLine("                <div class=""col-xs-3"">")
        If FeatureIcon IsNot Nothing Then
            SB.AppendLine("                <i class=""" + Me.FeatureIcon.IconName + " fa-5x""></i>")
        Else
            SB.AppendLine("                <i class=""fa fa-comments fa-5x""></i>")

        End If

        SB.AppendLine("                </div>")
        SB.AppendLine("                <div class=""col-xs-9 text-right"">")
        ' Text values pass through HtmlEncode, so characters such as < and & in data display
        ' literally; icon class names are inserted as given.
        SB.AppendLine("                    <div style=""font-size: 40px;"">" + System.Net.WebUtility.HtmlEncode(Me.MainValue) + "</div>")
        SB.AppendLine("                    <div style=""font-size: 16px;"">" + System.Net.WebUtility.HtmlEncode(Me.MainTitle) + "</div>")

        SB.AppendLine("                </div>")
        SB.AppendLine("            </div>")
        SB.AppendLine("        </div>")
        ' The footer is emitted even when SubValue and Description are blank, and SubValueTitle is
        ' never rendered here.
        SB.AppendLine("        <div class=""panel-footer"">")
        SB.AppendLine("            <span class=""pull-left"">" + System.Net.WebUtility.HtmlEncode(SubValue) + If(Trim(Description) <> "", "(" + System.Net.WebUtility.HtmlEncode(Description) + ")", "") + "</span>")
        ' The trend icon uses IconName alone, with no colour applied.
        If TrendIcon IsNot Nothing Then SB.AppendLine("        <span class=""pull-right""><i class=""" + Me.TrendIcon.IconName + """></i></span>")
        SB.AppendLine("            <div class=""clearfix""></div>")
        SB.AppendLine("        </div>")
        SB.AppendLine("    </div>")
        SB.AppendLine("</div>")

        Return SB.ToString

    End Function


End Class
