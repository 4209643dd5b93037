' Renders a single statistics tile as HTML in one of four layouts chosen by Template, inside a
' grid column chosen by ContainerType. Build only assigns HTML. The third and fourth layouts also
' build a sparkline and overwrite Script and LstJSFiles with its output, so those values are only
' meaningful after Build. Those two layouts read styling from
' DashboardPage.DefaultStatsLabelsStyle when a page is attached, and the fourth also parses
' SparkChartStyling for colours and the chart type.
Option Strict Off
Imports System.Text
Imports System.Drawing

<Serializable()> Public Class dbStatsLabel
    Inherits dbChartBase

    ''' <summary>
    ''' Member order fixes the numeric values 0 to 4, and the Size aliases reuse them in reverse.
    ''' Size3 equals dbContainer12Cols, so GetContainerHTML renders col-md-12 for it, while Size12
    ''' equals dbContainer3Cols and renders col-md-3.
    ''' </summary>
    Public Enum enumStatsLabelContainerType
        dbContainer3Cols
        dbContainer4Cols
        dbContainer6Cols
        dbContainer8Cols
        dbContainer12Cols
        Size3 = dbContainer12Cols
        Size6 = dbContainer6Cols
        Size9 = dbContainer4Cols
        Size12 = dbContainer3Cols
    End Enum

    ''' <summary>
    ''' Names become CSS classes by replacing underscores with hyphens, e.g. red_darker becomes
    ''' bg-red-darker, so renaming a member changes the class emitted.
    ''' </summary>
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
        purple
        purple_darker
        purple_lighter
        red
        red_lighter
        red_darker
        black
        black_lighter
        black_darker
        silver
        silver_lighter
        silver_darker
        grey
        grey_lighter
        grey_darker
        aqua
        aqua_lighter
        aqua_darker
        yellow
        yellow_lighter
        yellow_darker
    End Enum
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Consulted only by the third layout; the fourth layout builds a sparkline regardless.
    ''' </summary>
    Public Property IncludeSparklines As Boolean = False
    Public Property ContainerType As dbStatsLabel.enumStatsLabelContainerType = enumStatsLabelContainerType.dbContainer3Cols
    ''' <summary>
    ''' Use this overload to pick the column width; the parameterless constructor leaves
    ''' dbContainer3Cols.
    ''' </summary>
    Public Sub New(ContainerType As enumStatsLabelContainerType)

        Me.ContainerType = ContainerType

    End Sub
    Public Property FeatureIcon As dbIconInfo = Nothing
    Public Property MainTitle As String
    Public Property MainValue As String
    Public Property SubValueTitle As String
    Public Property SubValue As String
    Public Property TrendIcon As dbIconInfo = Nothing
    Public Property Description As String = ""
    Public Property Color As ColorScheme = dbStatsLabel.ColorScheme.green_lighter
    Public Property Template As dbLabelTemplateType = dbLabelTemplateType.Template3


    ''' <summary>
    ''' Script and LstJSFiles change as a side effect of ToHTML when a sparkline is built.
    ''' </summary>
    Public Overrides Sub Build()


        HTML = ToHTML()


    End Sub
    Private Function ScriptFunctionCalls() As String

        Return ""

    End Function
    Private Function GenarateScript() As String

        Return ""
    End Function

    ''' <summary>
    ''' Returns an empty string when Template matches none of the four cases. Each case opens the
    ''' container div from GetContainerHTML and closes it with its last line.
    ''' </summary>
    Private Function ToHTML() As String

        Dim SB As New StringBuilder
        Select Case Template

            Case dbLabelTemplateType.Template1

                SB.AppendLine(GetContainerHTML())
                SB.AppendLine("    <div class=""widget widget-stats bg-" + Replace(Color.ToString(), "_", "-") + """>")
                If FeatureIcon IsNot Nothing Then
                    SB.AppendLine("        <div class=""stats-icon stats-icon-lg""><i class=""" + Me.FeatureIcon.IconName + """></i></div>")
                Else
                    SB.AppendLine("        <div class=""stats-icon stats-icon-lg""><i class=""fa fa-globe fa-fw""></i></div>")
                End If
                SB.AppendLine("        <div class=""stats-title"">" + Me.MainTitle + "</div>")
                SB.AppendLine("        <div class=""stats-number"">" + Me.MainValue + "</div>")
                SB.AppendLine("        <div class=""stats-desc"">" + Me.SubValueTitle + "</div>")
                ' The description follows SubValue in parentheses only when it is non-blank, e.g.
                ' "12%" and "vs last week" give "12%(vs last week)". The div is closed by the
                ' Append below without a line break, so the trend icon sits on the same line.
                SB.AppendLine("        <div class=""stats-desc"">" + SubValue + If(Trim(Description) <> "", "(" + Description + ")", ""))
                If TrendIcon IsNot Nothing Then SB.Append("                <i class=""" + Me.TrendIcon.IconName + """ aria-hidden=""true""></i>")
                SB.Append("            </div>")

                SB.AppendLine("    </div>")
                SB.AppendLine("</div>")


            Case dbLabelTemplateType.Template2


                SB.AppendLine(GetContainerHTML())
                SB.AppendLine("    <div class=""widget widget-stats bg-" + Replace(Color.ToString(), "_", "-") + """>")
                If FeatureIcon IsNot Nothing Then
                    SB.AppendLine("        <div class=""stats-icon"" style=""opacity: 1""><i class=""" + Me.FeatureIcon.IconName + """></i></div>")
                Else
                    SB.AppendLine("        <div class=""stats-icon stats-icon-lg""><i class=""fa fa-globe fa-fw""></i></div>")
                End If
                SB.AppendLine("        <div class=""stats-info"">")
                SB.AppendLine("            <h4>" + Me.MainTitle + "</h4>")
                SB.AppendLine("            <p>" + Me.MainValue + "</p>")
                SB.AppendLine("        </div>")
                SB.AppendLine("        <div class=""stats-link"">")
                ' When SubValue is blank the link shows only that blank value, dropping
                ' SubValueTitle and the trend icon.
                If Trim(SubValue) <> "" Then
                    If TrendIcon IsNot Nothing Then
                        SB.AppendLine("            <a href=""javascript:void(0);"">" + SubValueTitle + " : " + SubValue + "<i class=""" + Me.TrendIcon.IconName + """></i></a>")
                    Else
                        SB.AppendLine("            <a href=""javascript:void(0);"">" + SubValueTitle + " : " + SubValue + "</a>")
                    End If
                Else

                    SB.AppendLine("            <a href=""javascript:void(0);"">  " + SubValue + "</a>")

                End If

                SB.AppendLine("        </div>")

                SB.AppendLine("    </div>")
                SB.AppendLine("</div>")
            Case dbLabelTemplateType.Template3
                SB.AppendLine(GetContainerHTML())

                ' Page defaults override the per-tile settings. A non-empty Background replaces
                ' the bg- colour class, Font styles the main value, SubFont styles the title,
                ' Font.CurrentColor tints the icon and sparkline, and IconSize replaces the
                ' default 5x. Each stays at its default when the page, its style object or the
                ' individual setting is missing.
                Dim panelstyle As String = ""
                Dim titlestyle As String = ""
                Dim subvaluestyle As String = ""
                Dim fontcolor As String = ""
                Dim iconsize As String = "5x"
                If DashboardPage IsNot Nothing Then

                    If DashboardPage.DefaultStatsLabelsStyle IsNot Nothing Then

                        If DashboardPage.DefaultStatsLabelsStyle.Background IsNot Nothing AndAlso DashboardPage.DefaultStatsLabelsStyle.Background.ToString <> "" Then panelstyle = DashboardPage.DefaultStatsLabelsStyle.Background.ToString
                        If DashboardPage.DefaultStatsLabelsStyle.Font IsNot Nothing Then
                            titlestyle = DashboardPage.DefaultStatsLabelsStyle.Font.ToString
                            If DashboardPage.DefaultStatsLabelsStyle.Font.CurrentColor IsNot Nothing Then fontcolor = DashboardPage.DefaultStatsLabelsStyle.Font.CurrentColor

                        End If
                        If DashboardPage.DefaultStatsLabelsStyle.SubFont IsNot Nothing Then
                            subvaluestyle = DashboardPage.DefaultStatsLabelsStyle.SubFont.ToString
                        End If
                        If Trim(DashboardPage.DefaultStatsLabelsStyle.IconSize) <> "" Then
                            iconsize = DashboardPage.DefaultStatsLabelsStyle.IconSize
                        End If



                    End If

                End If

                If Trim(panelstyle) <> "" Then
                    SB.AppendLine("    <div class=""panel"" style=""" + panelstyle + """ > ")


                Else
                    SB.AppendLine(" <div class=""panel bg-" + Replace(Color.ToString(), "_", "-") + """>")
                End If
                SB.AppendLine("        <div class=""panel-heading"" style=""color: white"">")
                SB.AppendLine("            <div class=""row"">")
                SB.AppendLine("                <div class=""col-xs-3"">")
                If FeatureIcon IsNot Nothing Then
                    If fontcolor <> "" Then
                        ' iconsize becomes a Font Awesome size class, e.g. the default "5x" yields
                        ' fa-5x.
                        SB.AppendLine("                <i class=""" + Me.FeatureIcon.IconName + " fa-" + iconsize + """ style =""color:" + fontcolor + ";""></i>")
                    Else
                        SB.AppendLine("                <i class=""" + Me.FeatureIcon.IconName + " fa-" + iconsize + """></i>")

                    End If
                Else
                    If fontcolor <> "" Then
                        SB.AppendLine("                <i class=""fa fa-comments fa-" + iconsize + """ style =""color:" + fontcolor + ";""></i>")
                    Else
                        SB.AppendLine("                <i class=""fa fa-comments fa-" + iconsize + """></i>")

                    End If
                End If

                SB.AppendLine("                </div>")
                SB.AppendLine("                <div class=""col-xs-9 text-right"">")
                If titlestyle <> "" Then
                    SB.AppendLine("                    <div style=""" + titlestyle.ToString + """ > " + Me.MainValue + "</div>")
                Else
                    SB.AppendLine("                    <div style=""font-size: 40px;"" > " + Me.MainValue + "</div>")
                End If
                If subvaluestyle <> "" Then
                    SB.AppendLine("                    <div style=""" + subvaluestyle + """>" + Me.MainTitle + "</div>")
                Else
                    SB.AppendLine("                    <div style=""font-size:   16px;"">" + Me.MainTitle + "</div>")
                End If
                ' A sparkline is added only when DataSource is set and IncludeSparklines is true.
                ' Its stroke and fill follow the page font colour, or else white.
                If DataSource IsNot Nothing AndAlso IncludeSparklines Then

                    Dim SparkLine As New SyncfusionSparkline
                    SparkLine.DataSource = DataSource
                    If Trim(fontcolor) <> "" Then
                        SparkLine.StrokeColor = fontcolor
                        SparkLine.FillColor = fontcolor
                    Else
                        SparkLine.StrokeColor = "white"
                        SparkLine.FillColor = "white"

                    End If

                    ' The chart type comes from the numeric value: multiples of 3 give column,
                    ' other even numbers give line, and everything else gives area. Val reads
                    ' leading digits only, so "12" gives column, "4" line and "7" area. "1,234"
                    ' reads as 1 and gives area, and non-numeric text reads as 0 and gives column.
                    If Val(MainValue) Mod 3 = 0 Then SparkLine.SparkChartType = SyncfusionSparkline.enumSparkLineChartType.column Else If Val(MainValue) Mod 2 = 0 Then SparkLine.SparkChartType = SyncfusionSparkline.enumSparkLineChartType.line Else SparkLine.SparkChartType = SyncfusionSparkline.enumSparkLineChartType.area
                    SparkLine.Build()
                    If Not String.IsNullOrEmpty(SparkLine.HTML) Then SB.Append(SparkLine.HTML)
                    ' These assignments replace, rather than merge into, the tile's script and
                    ' JavaScript list, so a containing panel collecting LstJSFiles after Build
                    ' sees the sparkline's files.
                    Me.Script = SparkLine.Script
                    Me.LstJSFiles = SparkLine.LstJSFiles
                End If
                SB.AppendLine("                </div>")
                SB.AppendLine("            </div>")
                SB.AppendLine("        </div>")


                ' The footer appears when Description, SubValue or SubValueTitle is non-blank;
                ' with all three blank it is omitted. When shown it always prints SubValueTitle
                ' followed by ": ".
                If Not (Trim(Me.Description) = "" AndAlso Trim(Me.SubValue) = "") OrElse Trim(Me.SubValueTitle) <> "" Then
                    SB.AppendLine("        <div class=""panel-footer"">")
                    SB.AppendLine("            <span class=""pull-left"">" + Me.SubValueTitle + ": " + SubValue + If(Trim(Description) <> "", "(" + Description + ")", "") + "</span>")
                    ' IconColor is converted by ColorTranslator.ToHtml into an HTML colour, either
                    ' a known name or a hex form such as #FF0000.
                    If TrendIcon IsNot Nothing Then SB.AppendLine("        <span class=""pull-right""><i class=""" + TrendIcon.IconName + """ style=""color:" + ColorTranslator.ToHtml(Me.TrendIcon.IconColor) + ";""></i></span>")
                    SB.AppendLine("            <div class=""clearfix""></div>")
                    SB.AppendLine("        </div>")
                End If
                SB.AppendLine("    </div>")
                SB.AppendLine("</div>")
            Case dbLabelTemplateType.Template4
                SB.AppendLine(GetContainerHTML())

                ' Reads the _Temp4 variants of the page styles. Unlike the third layout, this one
                ' ignores Color, FeatureIcon and TrendIcon, and the tile shows no icon.
                Dim panelstyle As String = ""

                Dim borderStyle As String = ""
                Dim titlestyle As String = ""
                Dim subvaluestyle As String = ""
                If DashboardPage IsNot Nothing Then

                    If DashboardPage.DefaultStatsLabelsStyle IsNot Nothing Then

                        If DashboardPage.DefaultStatsLabelsStyle.Background_Temp4 IsNot Nothing AndAlso DashboardPage.DefaultStatsLabelsStyle.Background_Temp4.ToString <> "" Then panelstyle = DashboardPage.DefaultStatsLabelsStyle.Background_Temp4.ToString
                        If DashboardPage.DefaultStatsLabelsStyle.Font_Temp4 IsNot Nothing Then
                            titlestyle = DashboardPage.DefaultStatsLabelsStyle.Font_Temp4.ToString
                        End If
                        If DashboardPage.DefaultStatsLabelsStyle.SubFont_Temp4 IsNot Nothing Then
                            subvaluestyle = DashboardPage.DefaultStatsLabelsStyle.SubFont_Temp4.ToString
                        End If
                        If DashboardPage.DefaultStatsLabelsStyle.Border_Temp4 IsNot Nothing Then
                            borderStyle = DashboardPage.DefaultStatsLabelsStyle.Border_Temp4.ToString
                        End If
                    End If

                End If
                ' SparkChartStyling is read as "colour|background@@charttype", e.g. "#333|#eee@@1"
                ' gives colour #333, background #eee and chart type 1. A value lacking "@@" or "|"
                ' leaves too few parts, and the indexing throws IndexOutOfRangeException.
                Dim arrval() As String = Split(SparkChartStyling, "@@")
                Dim tempaValue() As String = arrval(0).Split("|")


                ' The colour fills every @@color@@ placeholder and the background fills
                ' @@bgcolor@@; styles without placeholders pass through unchanged.
                panelstyle = panelstyle.Replace("@@bgcolor@@", tempaValue(1))
                titlestyle = titlestyle.Replace("@@color@@", tempaValue(0))
                subvaluestyle = subvaluestyle.Replace("@@color@@", tempaValue(0))
                borderStyle = borderStyle.Replace("@@color@@", tempaValue(0))

                ' The three styles are joined into one style attribute, so where they set the same
                ' property the later one, panelstyle, wins under CSS rules.
                SB.AppendLine("    <div class=""widget widget-stats"" style=""" + borderStyle + titlestyle + panelstyle + """>")
                SB.AppendLine(" <div class=""col-md-3"">")
                SB.AppendLine("        <div class=""stats-title"" style=""text-transform : uppercase;" + subvaluestyle + """>" + Me.MainTitle + "</div>")
                SB.AppendLine("        <div class=""stats-number"" style=""" + titlestyle + """>" + Me.MainValue + "</div>")
                SB.AppendLine("        <div class=""stats-desc"" style=""" + subvaluestyle + """>" + Me.SubValueTitle + "</div>")
                SB.AppendLine("        <div class=""stats-desc"" style=""" + subvaluestyle + """>" + SubValue + If(Trim(Description) <> "", "(" + Description + ")", ""))
                SB.AppendLine("            </div>")
                SB.AppendLine("    </div>")
                ' Unlike the third layout, this sparkline is built regardless of IncludeSparklines
                ' and gets DataSource even when it is Nothing.
                Dim SparkLine As New SyncfusionSparkline
                SparkLine.DataSource = DataSource
                ' Option Strict Off lets the converted integer be assigned to the enum-typed
                ' property. A non-numeric part makes CInt throw InvalidCastException.
                SparkLine.SparkChartType = CInt(arrval(1))
                SparkLine.Build()
                If Not String.IsNullOrEmpty(SparkLine.HTML) Then SB.Append(SparkLine.HTML)

                SB.AppendLine("</div>")
                SB.AppendLine("</div>")
                Me.Script = SparkLine.Script
                Me.LstJSFiles = SparkLine.LstJSFiles

        End Select

        Return SB.ToString

    End Function
    ''' <summary>
    ''' Maps ContainerType to grid widths: md spans 3, 4, 6, 8 or 12 columns, with sm at 6 for the
    ''' narrower three. Values outside the enum, such as a cast integer, fall back to col-md-3
    ''' col-sm-6. The div is left open for the caller to close.
    ''' </summary>
    Private Function GetContainerHTML() As String


        Select Case ContainerType

            Case enumStatsLabelContainerType.dbContainer3Cols
                Return "<div class=""col-md-3 col-sm-6"">"
            Case enumStatsLabelContainerType.dbContainer4Cols
                Return "<div class=""col-md-4 col-sm-6"">"
            Case enumStatsLabelContainerType.dbContainer6Cols
                Return "<div class=""col-md-6 col-sm-6"">"
            Case enumStatsLabelContainerType.dbContainer8Cols
                Return "<div class=""col-md-8 col-sm-8"">"
            Case enumStatsLabelContainerType.dbContainer12Cols
                Return "<div class=""col-md-12 col-sm-12"">"
            Case Else
                Return "<div class=""col-md-3 col-sm-6"">"
        End Select

    End Function

End Class
