' Builds a complete HTML dashboard document as one string from the dashboard objects held by the
' page. Generate first resets the shared script buffers and seeds LstJSFiles with base script
' tags. It then calls GetDashboardPage, which applies the chosen page template through
' RefreshStyles and returns a skeleton holding ^^…^^ placeholders. Generate fills those
' placeholders with the header text, the body markup, a Dashboard.init script and the deduplicated
' script and stylesheet tags. Body markup comes either from this page's own Objects or, once pages
' were added with AddPageInTab, from one tab per page. Any <<DOMAIN>> token left in the text is
' resolved to MainDomain as the last step.
Imports System.Collections.Concurrent
Imports System.Collections.Generic
Imports System.Drawing
Imports Logic.NET.DataSetQueryEngine
Imports System.Text

''' <summary>
''' A page object whose output is a whole HTML document rather than a fragment. Its Scripts and
''' ScriptInit buffers are filled during Generate by every object it renders, including the objects
''' of the other tab pages.
''' </summary>
Public Class dbPage
    Inherits dbPageBase
    Implements IDisposable

    ''' <summary>
    ''' Collects each rendered object's non-blank Script text, plus the tab setup call when tabs are
    ''' used. It ends up after the Dashboard definition in the ^^SCRIPT^^ block.
    ''' </summary>
    Private Scripts As New StringBuilder
    ''' <summary>
    ''' Collects each rendered object's non-blank FunctionCall line. These lines become the body of
    ''' Dashboard.init, so they run only where something calls Dashboard.init.
    ''' </summary>
    Private ScriptInit As New StringBuilder
    ''' <summary>
    ''' Used three times by Generate: as the document title, as the h1 page header and, for pages
    ''' shown in tabs, as the tab label.
    ''' </summary>
    Public Property Header As String
    Public Property HeaderDesc As String

    ''' <summary>
    ''' Pages shown as tabs. While it is empty, Generate renders this page's own Objects directly.
    ''' Once it holds entries, each entry, this page included, becomes one tab panel.
    ''' </summary>
    Private lstPages As New List(Of dbPage)

    Public Sub New()
        ' Style must exist before RefreshStyles runs, because several templates assign its
        ' Background and Title members directly.
        Style = New PageStyles()

    End Sub

    ''' <summary>
    ''' Merges the objects of another page into this one through the inherited Add, one by one. Only
    ''' the objects carry over; p's header, styles and tab list are not used. p.Objects must not be
    ''' Nothing here, because For Each over Nothing throws.
    ''' </summary>
    Public Sub AddPage(p As dbPage)
        For Each d In p.Objects
            Add(d)
        Next
    End Sub

    ''' <summary>
    ''' Registers this page as the first tab the first time any page is added, then appends p. The
    ''' Contains checks keep each page once. For example, a.AddPageInTab(b) followed by
    ''' a.AddPageInTab(c) and a.AddPageInTab(b) leaves [a, b, c]. Calling it with Me alone leaves a
    ''' single entry, and that entry is this page.
    ''' </summary>
    Public Sub AddPageInTab(p As dbPage)
        If lstPages.Contains(Me) = False Then lstPages.Add(Me)
        If lstPages.Contains(p) = False Then lstPages.Add(p)

    End Sub


    ''' <summary>
    ''' Templates 1, 4 and 5 overwrite the members of this property. Its ToString text is copied
    ''' into HeaderStyle, HeaderStyleMobile, BodyStyle and BodyBackgroundStyle, so edits made to
    ''' Style after RefreshStyles has run do not reach those strings.
    ''' </summary>
    Public Property Style As PageStyles

    ''' <summary>
    ''' Maps PageTemplate onto the inherited style strings and the default chart and stats-label
    ''' styles. It runs on every Generate through GetDashboardPage, so any value a template assigns
    ''' replaces one set by the caller beforehand. Template6 assigns nothing, so the previous values
    ''' stay in place.
    ''' </summary>
    Private Sub RefreshStyles()
        Select Case PageTemplate
            Case dbPageBase.enumPageTemplate.Template1
                Style.Background = New BackgroundStyle
                Style.Background.BackgroundColor = "#f2f2f2"
                Style.Title = New PageTitleStyles
                Style.Title.Font = New FontStyle
                Style.Title.Font.Color = "#373a3c"
                Style.Title.Font.Weight = "bold"
                Style.Title.Font.Size = "20px"

                DoNotPlotContainer = True

                ' The style attribute is wrapped in leading and trailing spaces so it can be
                ' spliced straight into the h1 tag that GetDashboardPage writes.
                HeaderStyle = " style=""margin-left:16px;margin-top:2px;" + Style.Title.ToString + """ "
                ' Used only in the mobile media rule of the CDN head branch. There one trailing
                ' semicolon is stripped before " !important;" is appended.
                HeaderStyleMobile = "font-size:16px;"
                BodyStyle = " style=""" + Style.Background.ToString + """ "

                ' The bare CSS text without an attribute wrapper. Generate joins it with further
                ' declarations for each tab panel's own style attribute.
                BodyBackgroundStyle = Style.Background.ToString

                DoNotPlotContainer = True

                ' Each colour is wrapped in double quotes, ready to stand as items of a script
                ' array. The stats-label palettes below are plain comma-separated text instead.
                DefaultChartStyle.ColorPallet = """#a48ad4"",""#aec785"",""#aec785"",""#f4baba"",""#fa8564"",""#33b5ad"""

                ' A fresh ChartAxisStyles replaces any axis style set before. Settings that this
                ' template does not repeat are therefore dropped, not kept.
                DefaultChartStyle.xAxis = New ChartAxisStyles
                DefaultChartStyle.xAxis.Font = New ChartFontStyle
                DefaultChartStyle.xAxis.Font.Color = "#373a3c"
                DefaultChartStyle.xAxis.MajorGridLineColor = "#373a3c"
                DefaultChartStyle.xAxis.MinorGridLineColor = "#373a3c"

                DefaultChartStyle.xAxis.TitleFont = New ChartFontStyle
                DefaultChartStyle.xAxis.TitleFont.Color = "#373a3c"
                DefaultChartStyle.xAxis.TitleFont.Weight = "bold"

                DefaultChartStyle.yAxis = New ChartAxisStyles
                DefaultChartStyle.yAxis.Font = New ChartFontStyle
                DefaultChartStyle.yAxis.Font.Color = "#373a3c"
                DefaultChartStyle.yAxis.MajorGridLineColor = "#373a3c"
                DefaultChartStyle.yAxis.MinorGridLineColor = "#373a3c"

                DefaultChartStyle.yAxis.TitleFont = New ChartFontStyle
                DefaultChartStyle.yAxis.TitleFont.Color = "#373a3c"
                DefaultChartStyle.yAxis.TitleFont.Weight = "bold"

                DefaultChartStyle.Legend = New ChartLegendStyles
                DefaultChartStyle.Legend.Font = New ChartFontStyle
                DefaultChartStyle.Legend.Font.Color = "#373a3c"

                DefaultChartStyle.Legend.TitleFont = New ChartFontStyle
                DefaultChartStyle.Legend.TitleFont.Color = "#373a3c"
                DefaultChartStyle.Legend.TitleFont.Weight = "bold"

                DefaultChartStyle.Title = New ChartTitleStyles
                DefaultChartStyle.Title.Font = New ChartFontStyle
                DefaultChartStyle.Title.Font.Color = "#373a3c"
                DefaultChartStyle.Title.Font.Weight = "bold"

                DefaultChartStyle.Background = New ChartBackgroundStyle
                DefaultChartStyle.Background.BackgroundColor = "#FFFFFF"

                DefaultChartStyle.Border = New ChartBorderStyle
                DefaultChartStyle.Border.Opacity = "1"
                ' DoNotPlotContainer is set to True three times in this case. The value that
                ' stands is True.
                DoNotPlotContainer = True


                DefaultChartStyle.Background.Opacity = "1"

                ' Stats labels draw their background colours from BackgroundColorPallet, while
                ' BackgroundColor sets one single fallback colour.
                DefaultStatsLabelsStyle.Background = New BackgroundStyle
                DefaultStatsLabelsStyle.Background.BackgroundColor = "#6c6c6d"
                DefaultStatsLabelsStyle.Background.BackgroundColorPallet = "#f8d347,#aec785,#a48ad4,#f4baba"
                DefaultStatsLabelsStyle.Font = New FontStyle
                DefaultStatsLabelsStyle.Font.Size = "40px"
                DefaultStatsLabelsStyle.Font.Weight = "bold"
                DefaultStatsLabelsStyle.Font.Color = "white"

                DefaultStatsLabelsStyle.SubFont = New FontStyle
                DefaultStatsLabelsStyle.SubFont.Size = "24px"
                DefaultStatsLabelsStyle.SubFont.Weight = "bold"
                DefaultStatsLabelsStyle.SubFont.Color = "white"

                ' The _Temp4 styles keep @@bgcolor@@ and @@color@@ as literal tokens. This class
                ' never replaces them, so the text goes out as written into these style objects.
                DefaultStatsLabelsStyle.Background_Temp4 = New BackgroundStyle
                DefaultStatsLabelsStyle.Background_Temp4.BackgroundColor = "@@bgcolor@@"

                DefaultStatsLabelsStyle.Font_Temp4 = New FontStyle
                DefaultStatsLabelsStyle.Font_Temp4.Color = "@@color@@"
                DefaultStatsLabelsStyle.Font_Temp4.Weight = "800"
                DefaultStatsLabelsStyle.Font_Temp4.FontFamily = "arial"
                DefaultStatsLabelsStyle.Font_Temp4.Size = "25px"

                DefaultStatsLabelsStyle.SubFont_Temp4 = New FontStyle
                DefaultStatsLabelsStyle.SubFont_Temp4.Color = "@@color@@"
                DefaultStatsLabelsStyle.SubFont_Temp4.Weight = "700"
                DefaultStatsLabelsStyle.SubFont_Temp4.FontFamily = "arial"
                DefaultStatsLabelsStyle.SubFont_Temp4.Size = "14px"

                DefaultStatsLabelsStyle.Border_Temp4 = New BorderStyle
                DefaultStatsLabelsStyle.Border_Temp4.BorderStyle = "solid"
                DefaultStatsLabelsStyle.Border_Temp4.BorderWidth = "1px"
                DefaultStatsLabelsStyle.Border_Temp4.BorderColor = "@@color@@"


            ' Leaves Style and the chart fonts untouched and writes the header, body and panel
            ' strings as fixed literals. It replaces only the axis grid styles and the _Temp4
            ' label styles, and it turns the container plot back on.
            Case dbPageBase.enumPageTemplate.Template2
                '' BLUE


                PanelBoxStyle = " style=""border:solid 1px #404040"" "

                ' Panel header and title styles are set only by templates 2 and 3. The other
                ' templates leave whatever value was there before.
                PanelHeaderStyle = " style=""background: #ffffff;"" "
                PanelTitleStyle = " style=""color: #404040;text-decoration: underline;font-size: 24px; "" "

                HeaderStyle = " style=""margin-top:2px;margin-left:16px;color:#404040;font-size:24px;font-weight:bold"" "
                HeaderStyleMobile = " font-size:16px; "

                BodyStyle = " style=""background:white"" "
                BodyBackgroundStyle = "background:white"



                DefaultChartStyle.xAxis = New ChartAxisStyles
                DefaultChartStyle.xAxis.MajorGridLineColor = "#373a3c"
                DefaultChartStyle.xAxis.MinorGridLineColor = "#373a3c"
                DefaultChartStyle.yAxis = New ChartAxisStyles
                DefaultChartStyle.yAxis.MajorGridLineColor = "#373a3c"
                DefaultChartStyle.yAxis.MinorGridLineColor = "#373a3c"

                DefaultStatsLabelsStyle.Background_Temp4 = New BackgroundStyle
                DefaultStatsLabelsStyle.Background_Temp4.BackgroundColor = "@@bgcolor@@"


                DefaultStatsLabelsStyle.Font_Temp4 = New FontStyle
                DefaultStatsLabelsStyle.Font_Temp4.Color = "@@color@@"
                DefaultStatsLabelsStyle.Font_Temp4.Weight = "800"
                DefaultStatsLabelsStyle.Font_Temp4.FontFamily = "arial"
                DefaultStatsLabelsStyle.Font_Temp4.Size = "25px"

                DefaultStatsLabelsStyle.SubFont_Temp4 = New FontStyle
                DefaultStatsLabelsStyle.SubFont_Temp4.Color = "@@color@@"
                DefaultStatsLabelsStyle.SubFont_Temp4.Weight = "700"
                DefaultStatsLabelsStyle.SubFont_Temp4.FontFamily = "arial"
                DefaultStatsLabelsStyle.SubFont_Temp4.Size = "14px"

                DefaultStatsLabelsStyle.Border_Temp4 = New BorderStyle
                DefaultStatsLabelsStyle.Border_Temp4.BorderStyle = "solid"
                DefaultStatsLabelsStyle.Border_Temp4.BorderWidth = "1px"
                DefaultStatsLabelsStyle.Border_Temp4.BorderColor = "@@color@@"

                DoNotPlotContainer = False

            ' Dark body with white header text. The stats-label fonts take colours from
            ' CollorPallet here rather than from a single Color.
            Case dbPageBase.enumPageTemplate.Template3
                '' DARK
                HeaderStyle = " style=""margin-top:2px;color:#ffffff;font-size:24px;font-weight:bold"" "
                HeaderStyleMobile = " font-size:16px;"


                PanelBoxStyle = " style=""border:solid 1px #404040"" "

                PanelHeaderStyle = " style=""background: #ffffff;"" "
                PanelTitleStyle = " style=""color: #404040;text-decoration: underline;font-size: 24px; "" "

                BodyStyle = " style=""background:#404040"" "
                BodyBackgroundStyle = "background:#404040;"


                ' The white label background stands out against the #404040 body background set
                ' above.
                DefaultStatsLabelsStyle.Background = New BackgroundStyle
                DefaultStatsLabelsStyle.Background.BackgroundColor = "white"


                DefaultChartStyle.xAxis = New ChartAxisStyles
                DefaultChartStyle.xAxis.MajorGridLineColor = "#404040"
                DefaultChartStyle.xAxis.MinorGridLineColor = "#404040"
                DefaultChartStyle.yAxis = New ChartAxisStyles
                DefaultChartStyle.yAxis.MajorGridLineColor = "#404040"
                DefaultChartStyle.yAxis.MinorGridLineColor = "#404040"

                DefaultStatsLabelsStyle.Font = New FontStyle
                DefaultStatsLabelsStyle.Font.CollorPallet = "#f8d347,#aec785,#a48ad4,#f4baba"
                DefaultStatsLabelsStyle.Font.Size = "40px"
                DefaultStatsLabelsStyle.Font.Weight = "bold"

                DefaultStatsLabelsStyle.SubFont = New FontStyle
                DefaultStatsLabelsStyle.SubFont.CollorPallet = "#f8d347,#aec785,#a48ad4,#f4baba"
                DefaultStatsLabelsStyle.SubFont.Size = "24px"
                DefaultStatsLabelsStyle.SubFont.Weight = "bold"
                DefaultStatsLabelsStyle.Background_Temp4 = New BackgroundStyle
                DefaultStatsLabelsStyle.Background_Temp4.BackgroundColor = "white"

                DefaultStatsLabelsStyle.Font_Temp4 = New FontStyle
                DefaultStatsLabelsStyle.Font_Temp4.Color = "@@color@@"
                DefaultStatsLabelsStyle.Font_Temp4.Weight = "800"
                DefaultStatsLabelsStyle.Font_Temp4.FontFamily = "arial"
                DefaultStatsLabelsStyle.Font_Temp4.Size = "25px"

                DefaultStatsLabelsStyle.SubFont_Temp4 = New FontStyle
                DefaultStatsLabelsStyle.SubFont_Temp4.Color = "@@color@@"
                DefaultStatsLabelsStyle.SubFont_Temp4.Weight = "700"
                DefaultStatsLabelsStyle.SubFont_Temp4.FontFamily = "arial"
                DefaultStatsLabelsStyle.SubFont_Temp4.Size = "14px"

                DefaultStatsLabelsStyle.Border_Temp4 = New BorderStyle
                DefaultStatsLabelsStyle.Border_Temp4.BorderStyle = "solid"
                DefaultStatsLabelsStyle.Border_Temp4.BorderWidth = "1px"
                DefaultStatsLabelsStyle.Border_Temp4.BorderColor = "@@color@@"
                DoNotPlotContainer = False

            ' Style is built twice. The first build, with a 16px title, is captured into
            ' HeaderStyle. The rebuild, with a 12px title, feeds HeaderStyleMobile and the body
            ' styles. HeaderStyle must be read before the rebuild, or the desktop header would get
            ' the mobile size.
            Case dbPageBase.enumPageTemplate.Template4
                '' black background 

                Style.Background = New BackgroundStyle
                Style.Background.BackgroundColor = "#30323b"
                Style.Title = New PageTitleStyles
                Style.Title.Font = New FontStyle
                Style.Title.Font.Color = "white"
                Style.Title.Font.Weight = "normal"
                Style.Title.Font.Size = "16px"


                HeaderStyle = " style=""margin-top:2px;margin-left:16px" + Style.Title.ToString + """ "

                ' After this rebuild Style holds the 12px title, and that is the state the caller
                ' sees once Generate has run.
                Style.Background = New BackgroundStyle
                Style.Background.BackgroundColor = "#30323b"
                Style.Title = New PageTitleStyles
                Style.Title.Font = New FontStyle
                Style.Title.Font.Color = "white"
                Style.Title.Font.Weight = "normal"
                Style.Title.Font.Size = "12px"

                HeaderStyleMobile = Style.Title.ToString

                BodyStyle = " style=""" + Style.Background.ToString + """ "

                BodyBackgroundStyle = Style.Background.ToString


                DoNotPlotContainer = True

                ' A single-hue palette of six quoted entries, in the same array-item form as
                ' template 1.
                DefaultChartStyle.ColorPallet = """#f7af3e"",""#de9536"",""#f19216"",""#d2821a"",""#f3af57"",""#ff9000"""

                DefaultChartStyle.xAxis = New ChartAxisStyles
                DefaultChartStyle.xAxis.Font = New ChartFontStyle
                DefaultChartStyle.xAxis.Font.Color = "white"

                DefaultChartStyle.xAxis.TitleFont = New ChartFontStyle
                DefaultChartStyle.xAxis.TitleFont.Color = "white"
                DefaultChartStyle.xAxis.TitleFont.Weight = "normal"

                DefaultChartStyle.yAxis = New ChartAxisStyles
                DefaultChartStyle.yAxis.Font = New ChartFontStyle
                DefaultChartStyle.yAxis.Font.Color = "white"

                DefaultChartStyle.yAxis.TitleFont = New ChartFontStyle
                DefaultChartStyle.yAxis.TitleFont.Color = "white"
                DefaultChartStyle.yAxis.TitleFont.Weight = "normal"

                DefaultChartStyle.Legend = New ChartLegendStyles
                DefaultChartStyle.Legend.Font = New ChartFontStyle
                DefaultChartStyle.Legend.Font.Color = "white"

                DefaultChartStyle.Legend.TitleFont = New ChartFontStyle
                DefaultChartStyle.Legend.TitleFont.Color = "white"
                DefaultChartStyle.Legend.TitleFont.Weight = "normal"

                DefaultChartStyle.Title = New ChartTitleStyles
                DefaultChartStyle.Title.Font = New ChartFontStyle
                DefaultChartStyle.Title.Font.Color = "white"
                DefaultChartStyle.Title.Font.Weight = "normal"

                DefaultChartStyle.Background = New ChartBackgroundStyle
                DefaultChartStyle.Background.BackgroundColor = "#4c4c4c"
                ' The opacity of 0.3 lets the #30323b page background show through the #4c4c4c
                ' chart background.
                DefaultChartStyle.Background.Opacity = "0.3"


                DefaultStatsLabelsStyle.Background = New BackgroundStyle
                DefaultStatsLabelsStyle.Background.BackgroundColor = "#4C4C4C"

                DefaultStatsLabelsStyle.Font = New FontStyle
                DefaultStatsLabelsStyle.Font.Color = "#f7af3e"
                DefaultStatsLabelsStyle.Font.Weight = "400"
                DefaultStatsLabelsStyle.Font.FontFamily = "arial"
                DefaultStatsLabelsStyle.Font.Size = "24px"

                DefaultStatsLabelsStyle.SubFont = New FontStyle
                DefaultStatsLabelsStyle.SubFont.Color = "#f7af3e"
                DefaultStatsLabelsStyle.SubFont.Weight = "400"
                DefaultStatsLabelsStyle.SubFont.FontFamily = "arial"
                DefaultStatsLabelsStyle.SubFont.Size = "16px"

                ' Forces the stats labels onto label template 1, whatever was set before.
                DefaultStatsLabelsStyle.Template = dbLabelTemplateType.Template1

                DefaultStatsLabelsStyle.Background_Temp4 = New BackgroundStyle
                DefaultStatsLabelsStyle.Background_Temp4.BackgroundColor = "#7c7d7f"

                DefaultStatsLabelsStyle.Font_Temp4 = New FontStyle
                DefaultStatsLabelsStyle.Font_Temp4.Color = "#f7af3e"
                DefaultStatsLabelsStyle.Font_Temp4.Weight = "800"
                DefaultStatsLabelsStyle.Font_Temp4.FontFamily = "arial"
                DefaultStatsLabelsStyle.Font_Temp4.Size = "25px"

                DefaultStatsLabelsStyle.SubFont_Temp4 = New FontStyle
                DefaultStatsLabelsStyle.SubFont_Temp4.Color = "#f7af3e"
                DefaultStatsLabelsStyle.SubFont_Temp4.Weight = "700"
                DefaultStatsLabelsStyle.SubFont_Temp4.FontFamily = "arial"
                DefaultStatsLabelsStyle.SubFont_Temp4.Size = "14px"

                DefaultStatsLabelsStyle.Border_Temp4 = New BorderStyle
                DefaultStatsLabelsStyle.Border_Temp4.BorderStyle = "solid"
                DefaultStatsLabelsStyle.Border_Temp4.BorderWidth = "1px"
                ' The border colour matches the _Temp4 background colour, #7c7d7f, so the border
                ' does not show as a separate line.
                DefaultStatsLabelsStyle.Border_Temp4.BorderColor = "#7c7d7f"

            ' Uses the same two-pass pattern as template 4: a 14px title for HeaderStyle, then a
            ' 10px title for HeaderStyleMobile and the body strings.
            Case dbPageBase.enumPageTemplate.Template5
                '' grey background 


                Style.Background = New BackgroundStyle
                Style.Background.BackgroundColor = "#f0f0f0"
                Style.Title = New PageTitleStyles
                Style.Title.Font = New FontStyle
                Style.Title.Font.Color = "#545454"
                Style.Title.Font.Weight = "bold"
                Style.Title.Font.Size = "14px"


                HeaderStyle = " style=""margin-left:18px;margin-bottom:4px;margin-top:2px;" + Style.Title.ToString + """ "

                Style.Background = New BackgroundStyle
                Style.Background.BackgroundColor = "#f0f0f0"
                Style.Title = New PageTitleStyles
                Style.Title.Font = New FontStyle
                Style.Title.Font.Color = "#545454"
                Style.Title.Font.Weight = "bold"
                Style.Title.Font.Size = "10px"
                HeaderStyleMobile = Style.Title.ToString

                DoNotPlotContainer = True

                BodyStyle = " style=""" + Style.Background.ToString + """ "

                BodyBackgroundStyle = Style.Background.ToString
                DefaultChartStyle.ColorPallet = """#107f8c"",""#15807e"",""#199487"",""#199487"",""#50b88e"",""#78daa9"""

                DefaultChartStyle.xAxis = New ChartAxisStyles
                DefaultChartStyle.xAxis.Font = New ChartFontStyle
                DefaultChartStyle.xAxis.Font.Color = "#545454"

                DefaultChartStyle.xAxis.TitleFont = New ChartFontStyle
                DefaultChartStyle.xAxis.TitleFont.Color = "#545454"
                DefaultChartStyle.xAxis.TitleFont.Weight = "normal"

                DefaultChartStyle.yAxis = New ChartAxisStyles
                DefaultChartStyle.yAxis.Font = New ChartFontStyle
                DefaultChartStyle.yAxis.Font.Color = "#545454"

                DefaultChartStyle.yAxis.TitleFont = New ChartFontStyle
                DefaultChartStyle.yAxis.TitleFont.Color = "#545454"
                DefaultChartStyle.yAxis.TitleFont.Weight = "normal"

                DefaultChartStyle.Legend = New ChartLegendStyles
                DefaultChartStyle.Legend.Font = New ChartFontStyle
                DefaultChartStyle.Legend.Font.Color = "#545454"

                DefaultChartStyle.Legend.TitleFont = New ChartFontStyle
                DefaultChartStyle.Legend.TitleFont.Color = "#545454"
                DefaultChartStyle.Legend.TitleFont.Weight = "normal"

                DefaultChartStyle.Title = New ChartTitleStyles
                DefaultChartStyle.Title.Font = New ChartFontStyle
                DefaultChartStyle.Title.Font.Color = "#545454"
                DefaultChartStyle.Title.Font.Weight = "normal"

                DefaultChartStyle.Background = New ChartBackgroundStyle
                DefaultChartStyle.Background.BackgroundColor = "#ffffff"
                DefaultChartStyle.Background.Opacity = "0.3"


                DefaultStatsLabelsStyle.Background = New BackgroundStyle
                ' Only the palette is set, with no single BackgroundColor. The six entries match
                ' the chart palette above, without the quotes.
                DefaultStatsLabelsStyle.Background.BackgroundColorPallet = "#107f8c,#15807e,#199487,#199487,#50b88e,#78daa9"

                DefaultStatsLabelsStyle.Font = New FontStyle
                DefaultStatsLabelsStyle.Font.Color = "white"
                DefaultStatsLabelsStyle.Font.Weight = "400"
                DefaultStatsLabelsStyle.Font.FontFamily = "arial"
                DefaultStatsLabelsStyle.Font.Size = "24px"
                ' IconSize is passed on as the text "3x".
                DefaultStatsLabelsStyle.IconSize = "3x"

                DefaultStatsLabelsStyle.SubFont = New FontStyle
                DefaultStatsLabelsStyle.SubFont.Color = "white"
                DefaultStatsLabelsStyle.SubFont.Weight = "400"
                DefaultStatsLabelsStyle.SubFont.FontFamily = "arial"
                DefaultStatsLabelsStyle.SubFont.Size = "14px"


                DefaultStatsLabelsStyle.Template = dbLabelTemplateType.Template1

                DefaultStatsLabelsStyle.Background_Temp4 = New BackgroundStyle
                DefaultStatsLabelsStyle.Background_Temp4.BackgroundColor = "#7c7d7f"

                DefaultStatsLabelsStyle.Font_Temp4 = New FontStyle
                DefaultStatsLabelsStyle.Font_Temp4.Color = "#f7af3e"
                DefaultStatsLabelsStyle.Font_Temp4.Weight = "800"
                DefaultStatsLabelsStyle.Font_Temp4.FontFamily = "arial"
                DefaultStatsLabelsStyle.Font_Temp4.Size = "25px"

                DefaultStatsLabelsStyle.SubFont_Temp4 = New FontStyle
                DefaultStatsLabelsStyle.SubFont_Temp4.Color = "#f7af3e"
                DefaultStatsLabelsStyle.SubFont_Temp4.Weight = "700"
                DefaultStatsLabelsStyle.SubFont_Temp4.FontFamily = "arial"
                DefaultStatsLabelsStyle.SubFont_Temp4.Size = "14px"

                DefaultStatsLabelsStyle.Border_Temp4 = New BorderStyle
                DefaultStatsLabelsStyle.Border_Temp4.BorderStyle = "solid"
                DefaultStatsLabelsStyle.Border_Temp4.BorderWidth = "1px"

            ' No assignments. Every style property keeps the value it had before this call.
            Case dbPageBase.enumPageTemplate.Template6
                '' RED

        End Select

    End Sub

    ''' <summary>
    ''' Returns the page skeleton. The text holds the placeholders ^^MAINTITLE^^, ^^PAGEHEADER^^,
    ''' ^^HEADERDESC^^, ^^BODY^^, ^^SCRIPT^^ and ^^SCRIPTFILES^^, and in the CDN branch also
    ''' ^^SCRIPTFILESALT^^ and ^^CSSFILESALT^^. Generate fills every one of them. URLs in the
    ''' local-asset branch keep the &lt;&lt;DOMAIN&gt;&gt; token.
    ''' </summary>
    Private Function GetDashboardPage() As String
        Dim sb As New StringBuilder

        ' Must run first, because HeaderStyle, HeaderStyleMobile and BodyStyle are read further
        ' down in this method.
        RefreshStyles()


        ' A blank or Nothing domain (Trim of Nothing gives "") falls back to a fixed CDN host. The
        ' default is stored on the object, so the final <<DOMAIN>> replacement in Generate and any
        ' later Generate call use it as well.
        If Trim(MainDomain) = "" Then MainDomain = "http://cdn.syncfusion.com"
        If Trim(AlternateDomain) = "" Then AlternateDomain = "http://cdn.syncfusion.com"

        With sb
            .AppendLine("<!DOCTYPE html>")
            .AppendLine("<!--[if IE 8]> <html lang=""en"" class=""ie8""> <![endif]-->")
            .AppendLine("<!--[if !IE]><!-->")
            .AppendLine("<html lang=""en"">")
            .AppendLine("<!--<![endif]-->")
            .AppendLine("<head>")
            .AppendLine(vbTab + "<meta charset=""utf-8"" />")
            .AppendLine(vbTab + "<title>^^MAINTITLE^^</title>")
            .AppendLine(vbTab + "<meta content=""width=device-width, initial-scale=1.0, maximum-scale=1.0, user-scalable=no"" name=""viewport"" />")
            .AppendLine(vbTab + "<meta content="""" name=""description"" />")
            .AppendLine(vbTab + "<meta content="""" name=""author"" />")
            .AppendLine(vbTab + "<!-- ================== BEGIN BASE CSS STYLE ================== -->")
            .AppendLine(vbTab + "<link href=""http://fonts.googleapis.com/css?family=Open+Sans:300,400,600,700"" rel=""stylesheet"" />")


            ' Two head layouts are possible. With neither flag set, stylesheets are linked through
            ' <<DOMAIN>> tokens and jQuery comes from the seeded LstJSFiles. With either flag set,
            ' the head links MainDomain directly and adds a fallback to AlternateDomain.
            If IsSyncfusion = False AndAlso IsPivotTable = False Then
                .AppendLine(vbTab + "<link href=""<<DOMAIN>>Content/assets/plugins/jquery-ui/themes/base/minified/jquery-ui.min.css"" rel=""stylesheet"" />")

                .AppendLine(vbTab + "<link href=""<<DOMAIN>>Content/assets/plugins/bootstrap/css/bootstrap.min.css"" rel=""stylesheet"" />")
                .AppendLine(vbTab + "<link href=""<<DOMAIN>>Content/assets/css/animate.min.css"" rel=""stylesheet"" />")
                .AppendLine(vbTab + "<link href=""<<DOMAIN>>Content/assets/css/style.min.css"" rel=""stylesheet"" />")
                .AppendLine("<link href=""<<DOMAIN>>Content/assets/css/style-responsive.min.css"" rel=""stylesheet"" />")
                .AppendLine(vbTab + "<link href=""<<DOMAIN>>Content/assets/css/theme/default.css"" rel=""stylesheet"" id=""theme"" />")
                .AppendLine(vbTab + "<!-- ================== END BASE CSS STYLE ================== -->")
                .AppendLine(vbTab + "<!-- ================== BEGIN PAGE LEVEL STYLE ================== -->")
                .AppendLine(vbTab + "<link href=""<<DOMAIN>>Content/assets/plugins/jquery-jvectormap/jquery-jvectormap-1.2.2.css"" rel=""stylesheet"" />")
                .AppendLine(vbTab + "<link href=""<<DOMAIN>>Content/assets/plugins/bootstrap-datepicker/css/datepicker.css"" rel=""stylesheet"" />")
                .AppendLine(vbTab + "<link href=""<<DOMAIN>>Content/assets/plugins/bootstrap-datepicker/css/datepicker3.css"" rel=""stylesheet"" />")
                .AppendLine(vbTab + "<link href=""<<DOMAIN>>Content/assets/plugins/gritter/css/jquery.gritter.css"" rel=""stylesheet"" />")
                .AppendLine(vbTab + "<link href=""<<DOMAIN>>Content/assets/plugins/nvd3/build/nv.d3.css"" rel=""stylesheet"" />")

                .AppendLine(vbTab + "<link rel=""stylesheet"" type=""text/css"" href=""https://docs.dhtmlx.com/pivot/codebase/pivot.css"">")

                .AppendLine(vbTab + "<link href=""https://fonts.googleapis.com/css?family=Roboto:400,500"" rel=""stylesheet"">")


                .AppendLine(vbTab + "<!-- ================== END PAGE LEVEL STYLE ================== -->")
                .AppendLine("<!-- ================== BEGIN BASE JS ================== -->")
                .AppendLine("<script src=""<<DOMAIN>>Content/assets/plugins/pace/pace.min.js""></script>")
                .AppendLine("<script src=""<<DOMAIN>>Content/assets/plugins/pace/masonry.js""></script>")
                .AppendLine("<!-- ================== END BASE JS ================== -->")
                ' jQuery, bootstrap, the app scripts and the widget files, which App.init needs.
                .AppendLine("^^SCRIPTFILES^^")
            Else
                ' CDN branch. MainDomain is concatenated in directly, so these URLs do not depend
                ' on the final <<DOMAIN>> replacement.
                .AppendLine(vbTab + "<link href=""" + MainDomain + "/content/assets/plugins/jquery-ui/themes/base/minified/jquery-ui.min.css"" rel=""stylesheet"" />")
                .AppendLine(vbTab + "<link href=""" + MainDomain + "/content/assets/css/style.min.css"" rel=""stylesheet"" />")
                .AppendLine(vbTab + "<link href=""" + MainDomain + "/font-awesome/4.3.0/css/font-awesome.min.css"" rel=""stylesheet"" />")
                .AppendLine("   <link href=""" + MainDomain + "/content/assets/css/bootstrap.min.css"" rel=""stylesheet"">")
                .AppendLine("  <style>")
                .AppendLine("  @media only screen and (max-width: 768px) {")
                ' Removes one trailing semicolon, because the rule below appends " !important;".
                ' For example, "font-size:16px;" becomes "font-size:16px" and then "font-size:16px
                ' !important;". The trimmed value is written back to HeaderStyleMobile. Mid needs
                ' a start of at least 1, so an empty HeaderStyleMobile would make this line throw.
                If Mid(Trim(HeaderStyleMobile), Len(Trim(HeaderStyleMobile)), 1) = ";" Then
                    HeaderStyleMobile = Mid(Trim(HeaderStyleMobile), 1, Len(Trim(HeaderStyleMobile)) - 1)
                End If
                ' The selector matches the h1 written into the body below, which carries class
                ' header-title-logic.
                .AppendLine("  .header-title-logic>h1{" + HeaderStyleMobile + " !important;}")

                .AppendLine("  }")
                .AppendLine("  </style>")


                ' These core scripts must come before ^^SCRIPTFILES^^, because the widget files
                ' inserted there depend on jQuery and the ej library.
                .AppendLine("<script src=""" + MainDomain + "/js/assets/external/jquery-1.10.2.min.js""></script>")
                .AppendLine("<script src=""" + MainDomain + "/js/assets/external/jquery.easing.1.3.min.js""></script>")
                .AppendLine("<script src=""" + MainDomain + "/js/assets/external/jsrender.min.js""></script>")
                .AppendLine("<script src=""" + MainDomain + "/16.1.0.37/js/web/ej.web.all.min.js""></script>")

                .AppendLine("^^SCRIPTFILES^^")

                ' If the primary host failed to load jQuery, the same files are written again from
                ' AlternateDomain, followed by the per-widget fallbacks in ^^SCRIPTFILESALT^^. The
                ' angle brackets travel percent-encoded and are decoded at run time, so a literal
                ' closing script tag never appears inside this script block and ends it early.
                .AppendLine("<script>")
                .AppendLine("if (typeof jQuery == ""undefined"") {// If CDN fails, jQuery returns undefined")
                .AppendLine("document.write(decodeURIComponent('%3Cscript src=""" + AlternateDomain + "/js/assets/external/jquery-1.10.2.min.js"" %3E%3C/script%3E'));")
                .AppendLine("document.write(decodeURIComponent('%3Cscript src=""" + AlternateDomain + "/js/assets/external/jquery.easing.1.3.min.js"" %3E%3C/script%3E'));")
                .AppendLine("document.write(decodeURIComponent('%3Cscript src=""" + AlternateDomain + "/js/assets/external/jsrender.min.js"" %3E%3C/script%3E'));")
                .AppendLine("document.write(decodeURIComponent('%3Cscript src=""" + AlternateDomain + "/16.1.0.37/js/web/ej.web.all.min.js"" %3E%3C/script%3E'));")
                .AppendLine("^^SCRIPTFILESALT^^")
                .AppendLine("}")
                ' A missing ej object is taken as a sign that the stylesheets failed too. The CSS
                ' is rewritten from AlternateDomain, plus the widget stylesheets in
                ' ^^CSSFILESALT^^.
                .AppendLine("if (typeof ej == ""undefined"") { // If CDN fails, ej returns undefined.")
                .AppendLine("document.write(decodeURIComponent('%3Clink rel=""stylesheet"" href=""" + AlternateDomain + "/16.1.0.37/js/web/flat-azure/ej.web.all.min.css"" %3C/%3E'));")
                .AppendLine("document.write(decodeURIComponent('%3Clink rel=""stylesheet"" href=""" + AlternateDomain + "/content/assets/plugins/jquery-ui/themes/base/minified/jquery-ui.min.css"" %3C/%3E'));")
                .AppendLine("document.write(decodeURIComponent('%3Clink rel=""stylesheet"" href=""" + AlternateDomain + "/content/assets/css/style.min.css"" %3C/%3E'));")
                .AppendLine("document.write(decodeURIComponent('%3Clink rel=""stylesheet"" href=""" + AlternateDomain + "/font-awesome/4.3.0/css/font-awesome.min.css"" %3C/%3E'));")
                .AppendLine("document.write(decodeURIComponent('%3Clink rel=""stylesheet"" href=""" + AlternateDomain + "/content/assets/css/bootstrap.min.css"" %3C/%3E'));")
                .AppendLine("^^CSSFILESALT^^")
                .AppendLine("}")
                .AppendLine("</script>")

            End If

            .AppendLine("</head>")

            ' BodyStyle already contains its own style attribute, so it is concatenated into the
            ' tag as it is.
            .AppendLine("<body " + BodyStyle + " >")

            ' The loader and page-container wrappers exist only in the local-asset layout. The
            ' matching closing div is written after ^^BODY^^ under the same condition.
            If IsPivotTable = False AndAlso IsSyncfusion = False Then
                .AppendLine("<div id=""page-loader"" class=""fade in""><span class=""spinner""></span></div>")
                .AppendLine("<div id=""page-container"" class=""fade"">")
            End If

            .AppendLine("           <div class=""header-title-logic"" id=""content"" >")
            .AppendLine("               <h1 class=""header-title-logic"" " + HeaderStyle + " >^^PAGEHEADER^^ <small>^^HEADERDESC^^</small></h1>")
            .AppendLine("           </div>")


            ' Empty unless MasonryLayout is set, so the masonry CSS sits just ahead of the body
            ' content.
            .AppendLine(GetStyle())
            .AppendLine("^^BODY^^")
            If IsPivotTable = False AndAlso IsSyncfusion = False Then .AppendLine("</div>")

            .AppendLine("<script>")
            ' In the local-asset layout the document-ready handler calls App.init and then
            ' Dashboard.init. Dashboard is defined by the ^^SCRIPT^^ text in the same block, which
            ' runs before the ready event fires. In the CDN layout nothing here calls
            ' Dashboard.init, so only the code gathered in Scripts runs.
            If Me.IsPivotTable = False AndAlso Me.IsSyncfusion = False Then
                .AppendLine("$(document).ready(function() {")

                .AppendLine("App.init();")
                .AppendLine("Dashboard.init();")
                .AppendLine("});")
            End If
            .AppendLine("^^SCRIPT^^")
            .AppendLine("</script>")
            .AppendLine("</body>")
            .AppendLine("</html>")

        End With

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Masonry CSS. The negative left margin of #list cancels the side margin of each item, so the
    ''' outer items line up with the wrapper edges. Item margins are taken from the 103.125% list
    ''' width: 1.515% × 1.03125 ≈ 1.562%, which is exactly the offset on #list. Below 20em the
    ''' margins go to zero and items fill the full width.
    ''' </summary>
    Private Function GetStyle() As String
        If MasonryLayout = False Then Return ""
        Dim sb As New StringBuilder

        With sb
            .AppendLine("<style>")
            .AppendLine("#wrapper")
            .AppendLine(vbTab & vbTab & "{")
            .AppendLine(vbTab & vbTab & vbTab & "max-width: 90em; /* 960 px */")
            .AppendLine(vbTab & vbTab & vbTab & "margin: 0 auto;")
            .AppendLine("}")
            .AppendLine(vbTab & vbTab & vbTab & "#list")
            .AppendLine(vbTab & vbTab & vbTab & "{")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & "width: 103.125%; /* 990px */")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & "overflow: hidden;")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & "margin-left: -1.562%; /* 15px */")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & "margin-bottom: -1.875em; /* 30px */")
            .AppendLine(vbTab & vbTab & vbTab & "}")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & ".item")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & "{")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & vbTab & "width: 100%; /* 300px */")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & vbTab & "background-color: #fff;")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & vbTab & "background-color: rgba( 255, 255, 255, .5 );")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & vbTab & "float: left;")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & vbTab & "margin: 0 1.515% 1.875em; /* 15px 30px */ ")

            .AppendLine(vbTab & vbTab & vbTab & vbTab & "}")
            ' Below 40em each item keeps full width but gets a smaller bottom margin.
            .AppendLine(vbTab & vbTab & "@media only screen and ( max-width: 40em ) /* 640px */")
            .AppendLine(vbTab & vbTab & "{")
            .AppendLine(vbTab & vbTab & vbTab & ".item")
            .AppendLine(vbTab & vbTab & vbTab & "{")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & "width: 100%; /* 305px */")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & "margin-bottom: 0.938em; /* 15px */")
            .AppendLine(vbTab & vbTab & vbTab & "}")
            .AppendLine(vbTab & vbTab & "}")
            .AppendLine(vbTab & vbTab & "@media only screen and ( max-width: 20em ) /* 320px */")
            .AppendLine(vbTab & vbTab & "{")
            .AppendLine(vbTab & vbTab & vbTab & "#list")
            .AppendLine(vbTab & vbTab & vbTab & "{")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & "width: 100%;")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & "margin-left: 0;")
            .AppendLine(vbTab & vbTab & vbTab & "}")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & ".item")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & "{")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & vbTab & "width: 100%;")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & vbTab & "margin-left: 0;")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & vbTab & "margin-right: 0;")
            .AppendLine(vbTab & vbTab & vbTab & vbTab & "}")
            .AppendLine(vbTab & vbTab & "}")
            .AppendLine("</style>")
        End With
        Return sb.ToString
    End Function


    Public Overrides Function Generate(ErrorMessage As String) As String
        ' The lists are reset on each call so that repeated Generate calls do not repeat the
        ' base files or the objects' scripts. Entries added here also block widgets from
        ' emitting the same file again.
        LstJSFiles.Clear()
        Scripts.Clear()
        ScriptInit.Clear()
        ' The opening marker is always the first entry, so the ^^SCRIPTFILES^^ output starts with
        ' it even when no base files follow.
        LstJSFiles.Add("<!-- ================== BEGIN BASE JS ================== -->")


        ' The base jQuery, bootstrap and app scripts are seeded only without the IsSyncfusion
        ' flag. A pivot-table page still gets them, inside its CDN head. Their <<DOMAIN>> tokens
        ' are resolved only by the final Replace in this method.
        If Me.IsSyncfusion = False Then
            LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/jquery/jquery-1.9.1.min.js""></script>")
            LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/jquery/jquery-migrate-1.1.0.min.js""></script>")
            LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/jquery-ui/ui/minified/jquery-ui.min.js""></script>")
            LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/bootstrap/js/bootstrap.min.js""></script>")
            LstJSFiles.Add("<!--[if lt IE 9]>")
            LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/crossbrowserjs/html5shiv.js""></script>")
            LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/crossbrowserjs/respond.min.js""></script>")
            LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/crossbrowserjs/excanvas.min.js""></script>")
            LstJSFiles.Add("<![endif]-->")
            LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/slimscroll/jquery.slimscroll.min.js""></script>")
            LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/jquery-cookie/jquery.cookie.js""></script>")
            LstJSFiles.Add("<!-- ================== END BASE JS ================== -->")

            LstJSFiles.Add("<!-- ================== BEGIN PAGE LEVEL JS ================== -->")
            LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/gritter/js/jquery.gritter.js""></script>")
            LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/sparkline/jquery.sparkline.js""></script>")
            LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/jquery-jvectormap/jquery-jvectormap-1.2.2.min.js""></script>")
            LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/jquery-jvectormap/jquery-jvectormap-world-mill-en.js""></script>")
            LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/bootstrap-datepicker/js/bootstrap-datepicker.js""></script>")
            LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/js/apps.min.js""></script>")
            LstJSFiles.Add("<!-- ================== END PAGE LEVEL JS ================== -->")
        End If

        Dim sb As New StringBuilder

        ' The skeleton is built after the seeding above, but it reads LstJSFiles only later, when
        ' ^^SCRIPTFILES^^ is filled.
        Dim s As String = GetDashboardPage()

        ' CompareMethod.Text makes the placeholder match case-insensitive.
        s = Replace(s, "^^MAINTITLE^^", Header, , , CompareMethod.Text)
        s = Replace(s, "^^PAGEHEADER^^", Header, , , CompareMethod.Text)
        s = Replace(s, "^^HEADERDESC^^", HeaderDesc, , , CompareMethod.Text)

        Dim sbBody As New StringBuilder
        Dim sbScript As New StringBuilder
        Dim sbMainScript As New StringBuilder
        Dim mainScript As String

        ' Tabbed layout: a list of tab links first, then one panel per page, all inside the #tab
        ' div that ejTab turns into tabs.
        If lstPages.Count > 0 Then
            Dim sBackground As String = BodyBackgroundStyle + "display:inline;margin-top:16px;"
            sBackground = "style=""" + sBackground + """"
            sbBody.AppendLine("<div id=""tab"">")
            sbBody.AppendLine("<ul>")

            ' Each page gets a fresh lowercase 32-character GUID (format "N") on every Generate.
            ' The link hrefs written in this loop match the panel ids in the next loop. The link
            ' list has to be complete before the panels are written, which is why there are two
            ' loops.
            For p = 0 To lstPages.Count - 1
                Dim page = lstPages(p)

                page.TabID = Guid.NewGuid().ToString("N").ToLower()

                sbBody.AppendLine("<li><a href=""#" & page.TabID & """><span style=""font-size:14px"">" & page.Header & "</span></a></li> ")
            Next
            sbBody.AppendLine("</ul>")

            For Each page In lstPages
                Dim sBody = New StringBuilder

                ' Every panel uses this page's BodyBackgroundStyle, because RefreshStyles ran only
                ' for this page. For example, template 3 gives "background:#404040;" and the panel
                ' style "background:#404040;display:inline-block".
                Dim pageBackgroud As String = BodyBackgroundStyle
                sBody.AppendLine("<div id=""" & page.TabID & """ style=""" + pageBackgroud + "display:inline-block"">")

                sBody.AppendLine("<div>")

                ' Objects of every tab page add their scripts to this page's shared buffers. As a
                ' result one Dashboard.init and one script block serve all tabs.
                If page.Objects IsNot Nothing Then
                    For Each o In page.Objects
                        o.Build()
                        sBody.AppendLine(o.HTML)
                        If Trim(o.Script) <> "" Then Scripts.AppendLine(o.Script)
                        If Trim(o.FunctionCall) <> "" Then ScriptInit.AppendLine(o.FunctionCall)
                    Next
                End If

                ' A non-blank error message is repeated inside every tab panel, after that page's
                ' objects.
                If Trim(ErrorMessage) <> "" Then
                    sBody.AppendLine("<div>Error in dashboard generation. " + ErrorMessage + "</div>")
                End If
                sBody.AppendLine("</div>")


                sBody.AppendLine("</div>")

                sbBody.AppendLine(sBody.ToString)

            Next


            sbBody.AppendLine("</div>")

            ' Appended to Scripts only after all object scripts, so the tabs are set up once the
            ' widget code has been emitted.
            sbMainScript.AppendLine(" $(""#tab"").ejTab(); ")


        Else


            ' Single-page layout. Each object is built first, then its HTML, Script and
            ' FunctionCall are read.
            If Objects IsNot Nothing Then
                For Each o In Objects
                    o.Build()
                    sbBody.AppendLine(o.HTML)
                    If Trim(o.Script) <> "" Then Scripts.AppendLine(o.Script)
                    If Trim(o.FunctionCall) <> "" Then ScriptInit.AppendLine(o.FunctionCall)
                Next
            End If

            If Trim(ErrorMessage) <> "" Then
                sbBody.AppendLine("<div>Error in dashboard generation. " + ErrorMessage + "</div>")
            End If
        End If
        ' The body is filled before ^^SCRIPT^^ and ^^SCRIPTFILES^^, because its markup contains
        ' neither placeholder of its own.
        s = Replace(s, "^^BODY^^", sbBody.ToString, , , CompareMethod.Text)

        ' Defines Dashboard as the object returned by an immediately invoked function. Its init
        ' method runs the collected FunctionCall lines in the order the objects were rendered.
        sbScript.AppendLine("var Dashboard = function () {")

        With sbScript
            .AppendLine("  ""use strict"";")
            .AppendLine("      return {")
            .AppendLine("          init: function () {")
            .AppendLine(ScriptInit.ToString)
            .AppendLine("}")
            .AppendLine("};")
            .AppendLine("}();")
        End With

        ' The shared colour script follows the Dashboard definition in the same block.
        sbScript.AppendLine(HTMLHelper.ColorScript)

        Scripts.AppendLine(sbMainScript.ToString)
        ' Final script order: the Dashboard definition and colour script, two blank lines, the
        ' object scripts, then the tab setup call when tabs are used.
        mainScript = sbScript.ToString & vbNewLine & vbNewLine & Scripts.ToString

        s = Replace(s, "^^SCRIPT^^", mainScript, , , CompareMethod.Text)

        ' Starts with every seeded entry still holding <<DOMAIN>>. Widget files added below are
        ' resolved on the spot, and the seeded ones only at the end of this method.
        Dim sblst As New StringBuilder
        For Each itm As String In LstJSFiles
            sblst.AppendLine(itm)
        Next

        Dim sbalt As New StringBuilder
        Dim sbalt_css As New StringBuilder

        ' lstPages holds either nothing, only this page (after AddPageInTab(Me)), or this page
        ' plus others. With one entry that entry is this page, so the Objects loop below reads the
        ' same objects.
        If lstPages.Count > 1 Then
            For Each page In lstPages
                ' A page whose Objects is Nothing contributes no files.
                For Each obj In If(page.Objects, New List(Of dbObjectBase))
                    For Each itm As String In obj.LstJSFiles
                        ' Each file is emitted once. Adding it to LstJSFiles blocks the same text
                        ' coming from a later object, and the seeded base entries can never be
                        ' emitted twice either.
                        If LstJSFiles.Contains(itm) = False Then
                            ' A MainDomain tag goes into the normal script list. The
                            ' AlternateDomain copy has its angle brackets percent-encoded for the
                            ' document.write fallback. For example, <script
                            ' src="<<DOMAIN>>a.js"></script> becomes %3Cscript
                            ' src="…a.js"%3E%3C/script%3E. Entries whose text contains ".css"
                            ' anywhere, in any case, go to the stylesheet fallback.
                            sblst.AppendLine(Replace(itm, "<<DOMAIN>>", MainDomain))
                            Dim s1 As String = Replace(itm, "<<DOMAIN>>", AlternateDomain, , , CompareMethod.Text)
                            s1 = Replace(s1, "<", "%3C")
                            s1 = Replace(s1, ">", "%3E")
                            If itm.ToLower.Contains(".css") Then
                                sbalt_css.AppendLine("document.write(decodeURIComponent('" + s1 + "'));")
                            Else
                                sbalt.AppendLine("document.write(decodeURIComponent('" + s1 + "'));")
                            End If
                            LstJSFiles.Add(itm)
                        End If
                    Next
                Next
            Next
        Else
            ' Objects must not be Nothing here. The body loop above checks for Nothing, but this
            ' one does not.
            For Each obj In Objects
                For Each itm As String In obj.LstJSFiles
                    If LstJSFiles.Contains(itm) = False Then
                        sblst.AppendLine(Replace(itm, "<<DOMAIN>>", MainDomain))
                        Dim s1 As String = Replace(itm, "<<DOMAIN>>", AlternateDomain, , , CompareMethod.Text)
                        s1 = Replace(s1, "<", "%3C")
                        s1 = Replace(s1, ">", "%3E")

                        If itm.ToLower.Contains(".css") Then
                            sbalt_css.AppendLine("document.write(decodeURIComponent('" + s1 + "'));")
                        Else
                            sbalt.AppendLine("document.write(decodeURIComponent('" + s1 + "'));")
                        End If

                        LstJSFiles.Add(itm)
                    End If
                Next
            Next
        End If

        ' The alternate placeholders exist only in the CDN head. In the local-asset layout these
        ' two Replace calls find nothing, and the fallback text is dropped.
        s = Replace(s, "^^SCRIPTFILES^^", sblst.ToString, , , CompareMethod.Text)
        s = Replace(s, "^^SCRIPTFILESALT^^", sbalt.ToString, , , CompareMethod.Text)
        s = Replace(s, "^^CSSFILESALT^^", sbalt_css.ToString, , , CompareMethod.Text)


        ' Resolves every remaining <<DOMAIN>> token, both the head links and the seeded entries,
        ' with the default case-sensitive comparison.
        Return Replace(s, "<<DOMAIN>>", MainDomain)
    End Function

    Public Overrides Function Generate() As String
        ' Generates with no error message, so no error div is written.
        Return Generate("")
    End Function

    ''' <summary>
    ''' Stores both domains on the page before generating, because GetDashboardPage and the file
    ''' loops read them from the properties. Blank values still fall back to the default host.
    ''' </summary>
    Public Overrides Function Build(ByVal MainDomain As String, ByVal AlternateDomain As String) As String

        Me.MainDomain = MainDomain
        Me.AlternateDomain = AlternateDomain
        Return Generate("")
    End Function

    Public Overrides Function ContainerStyle() As String
        Dim s As String
        s = MyBase.ContainerStyle()
        ' Appends an unquoted style attribute to the text the base class returns.
        s += "  style=background:#404040"
        Return s
    End Function

    Public Overrides Function ContainerTitleStyle() As String
        Return "style=font-color:white"
    End Function



#Region "IDisposable Support"
    ''' <summary>
    ''' Set by Dispose(disposing). After the first call, later calls skip the cleanup.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' After cleanup Scripts is Nothing, so Generate must not be called again, because its
        ' Scripts.Clear would fail. Objects is cleared before being set to Nothing, which also
        ' empties the list for any other holder of the same reference.
        If Not Me.disposedValue Then
            If disposing Then
                Scripts = Nothing
                ScriptInit = Nothing

                Me.Header = ""
                Me.HeaderDesc = ""

                If Objects IsNot Nothing Then Objects.Clear()
                Objects = Nothing
            End If

        End If
        ' The flag is set even when disposing is False, so a later Dispose(True) does no cleanup.
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
    End Sub
#End Region

End Class
