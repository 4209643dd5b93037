''' <summary>
''' Builds one HTML page from a template that contains ^^...^^ and &lt;&lt;DOMAIN&gt;&gt;
''' placeholders, then fills them in Generate.
''' </summary>
Public Class dbPage
    Inherits dbPageBase
    Implements IDisposable

    ''' <summary>
    ''' Scripts collects the Script text of every built object. Generate clears it first, then
    ''' places it after the Dashboard module inside the ^^SCRIPT^^ block.
    ''' </summary>
    Private Scripts As New System.Text.StringBuilder()
    ''' <summary>
    ''' ScriptInit collects each object's FunctionCall text, which Generate writes into the body of
    ''' Dashboard.init. Those calls therefore run only when something calls Dashboard.init(). The
    ''' page's own ready handler does that only when the page is neither a pivot table nor a
    ''' Syncfusion page.
    ''' </summary>
    Private ScriptInit As New System.Text.StringBuilder()
    ''' <summary>
    ''' Header fills the title element and the h1 page header. In tab mode it is also the link text
    ''' of this page's tab. It is inserted as plain text with no encoding.
    ''' </summary>
    Public Property Header() As String
    ''' <summary>
    ''' HeaderDesc fills the small element beside the page header. No other placeholder uses it.
    ''' </summary>
    Public Property HeaderDesc() As String
    ''' <summary>
    ''' Pages rendered as tabs. When this list is non-empty, Generate builds the tab layout instead
    ''' of writing Objects directly.
    ''' </summary>
    Private lstPages As List(Of dbPage) = New List(Of dbPage)

    ''' <summary>
    ''' Only p's objects are merged into this page. p's Header, HeaderDesc and styles are not
    ''' copied.
    ''' </summary>
    Public Sub AddPage(ByVal p As dbPage)
        ' For Each over p.Objects throws when p.Objects is Nothing, so p must still hold an object
        ' list. Objects are handed to Add one at a time in p's order, after any objects this page
        ' already holds.
        For Each o As dbObjectBase In p.Objects
            Me.Add(o)
        Next
    End Sub

    ''' <summary>
    ''' The host page is added before p, so it becomes the first tab. Contains prevents duplicate
    ''' tabs when this is called several times. It relies on Equals, which this class does not
    ''' override.
    ''' </summary>
    Public Sub AddPageInTab(ByVal p As dbPage)

        ' Adding Me before p fixes the tab order. For example, AddPageInTab(A) followed by
        ' AddPageInTab(B) gives the list [Me, A, B]. Calling it with p equal to Me still leaves a
        ' single entry, because the second Contains check finds Me already present.
        If (Not lstPages.Contains(Me)) Then
            lstPages.Add(Me)
        End If

        If (Not lstPages.Contains(p)) Then
            lstPages.Add(p)
        End If

    End Sub



    ''' <summary>
    ''' Style holds the page-level background and title settings. RefreshStyles replaces its
    ''' Background and Title for templates 1, 4 and 5, then turns them into the HeaderStyle and
    ''' BodyStyle attribute strings through ToString.
    ''' </summary>
    Public Property Style As PageStyles = New PageStyles

    ''' <summary>
    ''' RefreshStyles chooses all visual defaults from PageTemplate. It writes the attribute strings
    ''' (HeaderStyle, BodyStyle, PanelBoxStyle, PanelHeaderStyle, PanelTitleStyle), the
    ''' DoNotPlotContainer flag, and the DefaultChartStyle and DefaultStatsLabelsStyle objects. In
    ''' this class only HeaderStyle and BodyStyle are read back, by GetDashboardPage, when it builds
    ''' the body tag and the header div.
    ''' </summary>
    Private Sub RefreshStyles()
        ' A PageTemplate value that matches none of the cases changes nothing, so the page keeps
        ' every style value it already had.
        Select Case PageTemplate
            Case enumPageTemplate.Template1
                Style.Background = New BackgroundStyle
                Style.Background.BackgroundColor = "#f2f2f2"
                Style.Title = New PageTitleStyles
                Style.Title.Font = New FontStyle
                Style.Title.Font.Color = "#373a3c"
                Style.Title.Font.Weight = "bold"
                Style.Title.Font.Size = "20px"


                DoNotPlotContainer = True
                ' Style.Title.ToString() is placed inside a double-quoted style attribute, so its
                ' output must not contain double quotes.
                HeaderStyle = " style=""margin-left:16px;" + Style.Title.ToString() + """ "
                ' The background style string is wrapped in double quotes to form a complete style
                ' attribute. The leading and trailing spaces let it be concatenated straight into
                ' the body tag.
                BodyStyle = " style=""" + Style.Background.ToString() + """ "
                DoNotPlotContainer = True

                ' The doubled quotes in the VB literal produce a string of six double-quoted
                ' colour values separated by commas, in the form of array items. This differs from
                ' the unquoted comma lists used for the stats-label palettes.
                DefaultChartStyle.ColorPallet = """#a48ad4"",""#aec785"",""#aec785"",""#f4baba"",""#fa8564"",""#33b5ad"""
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

                ' The chart background and border objects are replaced here. The background
                ' opacity is set to 1 a few lines below, after the DoNotPlotContainer flag.
                DefaultChartStyle.Background = New ChartBackgroundStyle
                DefaultChartStyle.Background.BackgroundColor = "#FFFFFF"
                DefaultChartStyle.Border = New ChartBorderStyle
                DefaultChartStyle.Border.Opacity = "1"

                DoNotPlotContainer = True
                DefaultChartStyle.Background.Opacity = "1"

                DefaultStatsLabelsStyle.Background = New BackgroundStyle
                DefaultStatsLabelsStyle.Background.BackgroundColor = "#6c6c6d"
                ' BackgroundColorPallet is a plain comma-separated list with no quotes around the
                ' entries, unlike the chart ColorPallet string above.
                DefaultStatsLabelsStyle.Background.BackgroundColorPallet = "#f8d347,#aec785,#a48ad4,#f4baba"

                DefaultStatsLabelsStyle.Font = New FontStyle
                DefaultStatsLabelsStyle.Font.Size = "40px"
                DefaultStatsLabelsStyle.Font.Weight = "bold"
                DefaultStatsLabelsStyle.Font.Color = "white"

                ' SubFont gets its own new FontStyle, so changing it never affects the main Font
                ' values set just above.
                DefaultStatsLabelsStyle.SubFont = New FontStyle
                DefaultStatsLabelsStyle.SubFont.Size = "24px"
                DefaultStatsLabelsStyle.SubFont.Weight = "bold"
                DefaultStatsLabelsStyle.SubFont.Color = "white"


                ' The @@bgcolor@@ and @@color@@ values are literal tokens. This method stores them
                ' unchanged and does not replace them.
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
                DefaultStatsLabelsStyle.Border_Temp4.Style = "solid"
                DefaultStatsLabelsStyle.Border_Temp4.BorderWidth = "1px"
                DefaultStatsLabelsStyle.Border_Temp4.BorderColor = "@@color@@"


            ' Template2 replaces only the x and y axis objects of DefaultChartStyle and never
            ' touches Style, ColorPallet, Legend, Title or Background. Whatever those held before
            ' stays in place. For example, a page first generated with Template1 and then switched
            ' to Template2 keeps Template1's legend fonts and colour palette.
            Case enumPageTemplate.Template2
                ' Each panel string is a whole style attribute with surrounding spaces, so it can
                ' be dropped straight into a tag.
                PanelBoxStyle = " style=""border:solid 1px #404040"" "
                PanelHeaderStyle = " style=""background: #ffffff;"" "
                PanelTitleStyle = " style=""color: #404040;text-decoration: underline;font-size: 24px; "" "
                HeaderStyle = " style=""color:#404040;font-size:24px;font-weight:bold"" "
                BodyStyle = " style=""background:white"" "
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
                DefaultStatsLabelsStyle.Border_Temp4.Style = "solid"
                DefaultStatsLabelsStyle.Border_Temp4.BorderWidth = "1px"
                DefaultStatsLabelsStyle.Border_Temp4.BorderColor = "@@color@@"


                ' Templates 2 and 3 set DoNotPlotContainer to False. Templates 1, 4 and 5 set it
                ' to True.
                DoNotPlotContainer = False
            ' Template3 uses a dark body with white header text. Its panel strings match
            ' Template2's, and it replaces DefaultStatsLabelsStyle.Background, Font and SubFont
            ' but not the chart fonts or palette.
            Case enumPageTemplate.Template3

                HeaderStyle = " style=""color:#ffffff;font-size:24px;font-weight:bold"" "
                PanelBoxStyle = " style=""border:solid 1px #404040"" "
                PanelHeaderStyle = " style=""background: #ffffff;"" "
                PanelTitleStyle = " style=""color: #404040;text-decoration: underline;font-size: 24px; "" "
                BodyStyle = " style=""background:#404040"" "

                DefaultStatsLabelsStyle.Background = New BackgroundStyle
                DefaultStatsLabelsStyle.Background.BackgroundColor = "white"
                DefaultChartStyle.xAxis = New ChartAxisStyles
                DefaultChartStyle.xAxis.MajorGridLineColor = "#404040"
                DefaultChartStyle.xAxis.MinorGridLineColor = "#404040"
                DefaultChartStyle.yAxis = New ChartAxisStyles
                DefaultChartStyle.yAxis.MajorGridLineColor = "#404040"
                DefaultChartStyle.yAxis.MinorGridLineColor = "#404040"
                DefaultStatsLabelsStyle.Font = New FontStyle
                ' CollorPallet is set on both Font and SubFont here instead of a fixed Color, and
                ' no Color value is assigned to either in this template.
                DefaultStatsLabelsStyle.Font.CollorPallet = "#f8d347,#aec785,#a48ad4,#f4baba"
                DefaultStatsLabelsStyle.Font.Size = "40px"
                DefaultStatsLabelsStyle.Font.Weight = "bold"
                DefaultStatsLabelsStyle.SubFont = New FontStyle
                DefaultStatsLabelsStyle.SubFont.CollorPallet = "#f8d347,#aec785,#a48ad4,#f4baba"
                DefaultStatsLabelsStyle.SubFont.Size = "24px"
                DefaultStatsLabelsStyle.SubFont.Weight = "bold"

                DefaultStatsLabelsStyle.Background_Temp4 = New BackgroundStyle
                ' Unlike templates 1 and 2, the Background_Temp4 colour here is a fixed "white"
                ' instead of the @@bgcolor@@ token. The font and border colours still use the
                ' @@color@@ token.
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
                DefaultStatsLabelsStyle.Border_Temp4.Style = "solid"
                DefaultStatsLabelsStyle.Border_Temp4.BorderWidth = "1px"
                DefaultStatsLabelsStyle.Border_Temp4.BorderColor = "@@color@@"

                DoNotPlotContainer = False


            ' Template4 is a dark theme. Every chart font, the legend and the title are white, the
            ' chart background is grey at partial opacity, and the palette is a set of orange
            ' shades.
            Case enumPageTemplate.Template4
                Style.Background = New BackgroundStyle
                Style.Background.BackgroundColor = "#30323b"
                Style.Title = New PageTitleStyles
                Style.Title.Font = New FontStyle
                Style.Title.Font.Color = "white"
                Style.Title.Font.Weight = "normal"
                Style.Title.Font.Size = "16px"


                DoNotPlotContainer = True
                ' Unlike templates 1 and 5, this header style adds no margin. It contains only the
                ' Title style output inside the quoted attribute.
                HeaderStyle = " style=""" + Style.Title.ToString() + """ "
                BodyStyle = " style=""" + Style.Background.ToString() + """ "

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
                ' Opacity is a string, here "0.75", so it is passed along exactly as written, with
                ' no numeric check.
                DefaultChartStyle.Background.Opacity = "0.75"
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
                ' The label template type is forced only for templates 4 and 5.
                DefaultStatsLabelsStyle.Template = dbLabelTemplateType.Template1

                ' For this template the Temp4 label colours are fixed values rather than the
                ' @@bgcolor@@ and @@color@@ tokens used by templates 1 to 3.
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
                DefaultStatsLabelsStyle.Border_Temp4.Style = "solid"
                DefaultStatsLabelsStyle.Border_Temp4.BorderWidth = "1px"
                DefaultStatsLabelsStyle.Border_Temp4.BorderColor = "#7c7d7f"

            ' Template5 is a light theme with grey fonts (#545454), a white chart background at
            ' opacity 1 and a palette of teal and green shades.
            Case enumPageTemplate.Template5
                Style.Background = New BackgroundStyle
                Style.Background.BackgroundColor = "#f0f0f0"
                Style.Title = New PageTitleStyles
                Style.Title.Font = New FontStyle
                Style.Title.Font.Color = "#545454"
                Style.Title.Font.Weight = "bold"
                Style.Title.Font.Size = "14px"


                DoNotPlotContainer = True
                ' The header gets both a left margin and a bottom margin ahead of the Title style
                ' text. All of it sits inside a single double-quoted style attribute.
                HeaderStyle = " style=""margin-left:16px;margin-bottom:4px;" + Style.Title.ToString() + """ "
                BodyStyle = " style=""" + Style.Background.ToString() + """ "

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
                DefaultChartStyle.Background.Opacity = "1"
                ' The new stats-label Background is given only a colour palette and no
                ' BackgroundColor, so its single colour is whatever a new BackgroundStyle holds.
                DefaultStatsLabelsStyle.Background = New BackgroundStyle

                DefaultStatsLabelsStyle.Background.BackgroundColorPallet = "#107f8c,#15807e,#199487,#199487,#50b88e,#78daa9"
                DefaultStatsLabelsStyle.Font = New FontStyle
                DefaultStatsLabelsStyle.Font.Color = "white"
                DefaultStatsLabelsStyle.Font.Weight = "400"
                DefaultStatsLabelsStyle.Font.FontFamily = "arial"
                DefaultStatsLabelsStyle.Font.Size = "24px"
                ' IconSize is set only in this template. The other cases leave it at its previous
                ' value.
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
                DefaultStatsLabelsStyle.Border_Temp4.Style = "solid"
                ' BorderColor is not assigned for this template, so it keeps whatever a new
                ' BorderStyle holds.
                DefaultStatsLabelsStyle.Border_Temp4.BorderWidth = "1px"
            ' No settings are applied here, so earlier style values stay in effect.
            Case enumPageTemplate.Template6




        End Select


    End Sub


    ''' <summary>
    ''' GetDashboardPage returns the page skeleton, not a finished page. It holds the placeholders
    ''' ^^MAINTITLE^^, ^^PAGEHEADER^^, ^^HEADERDESC^^, ^^BODY^^, ^^SCRIPT^^ and ^^SCRIPTFILES^^,
    ''' plus ^^SCRIPTFILESALT^^, ^^CSSFILESALT^^ and &lt;&lt;DOMAIN&gt;&gt; depending on the branch.
    ''' Generate fills all of them afterwards.
    ''' </summary>
    Private Function GetDashboardPage() As String

        Dim Dashboard As New System.Text.StringBuilder()
        ' The template settings are applied on every call, so they overwrite any values set
        ' earlier on Style, DefaultChartStyle, DefaultStatsLabelsStyle or the style strings for
        ' the chosen template. Template6 assigns nothing and keeps whatever is already set.
        RefreshStyles()

        ' A blank or whitespace-only domain falls back to the Syncfusion CDN. When both are blank,
        ' the fallback below loads from the same host as the first attempt.
        If Trim(MainDomain) = "" Then MainDomain = "http://cdn.syncfusion.com"
        ' The fallback is assigned to the properties themselves, so later calls and the file-list
        ' code in Generate see the substituted value rather than the blank one.
        If Trim(AlternateDomain) = "" Then AlternateDomain = "http://cdn.syncfusion.com"

        With Dashboard
            .AppendLine("<!DOCTYPE html>")
            .AppendLine("<!--[if IE 8]> <html lang=""en"" class=""ie8""> <![endif]-->")
            .AppendLine("<!--[if !IE]><!-->")
            .AppendLine("<html lang=""en"">")

            .AppendLine("<!--<![endif]-->")
            .AppendLine("<head>")
            .AppendLine("	<meta charset=""utf-8"" />")
            .AppendLine("	<title>^^MAINTITLE^^</title>")
            .AppendLine("	<meta content=""width=device-width, initial-scale=1.0, maximum-scale=1.0, user-scalable=no"" name=""viewport"" />")
            .AppendLine("	<meta content="""" name=""description"" />")
            .AppendLine("	<meta content="""" name=""author"" />")

            .AppendLine("	<!-- ================== BEGIN BASE CSS STYLE ================== -->")
            ' This font link sits before the branch, so both page types load it.
            .AppendLine("	<link href=""http://fonts.googleapis.com/css?family=Open+Sans:300,400,600,700"" rel=""stylesheet"" />")

            ' Only this condition selects the head layout. The base script list in Generate checks
            ' IsSyncfusion alone. A pivot page with IsSyncfusion False therefore takes the Else
            ' head with its MainDomain scripts, and also receives the <<DOMAIN>> jQuery list
            ' through ^^SCRIPTFILES^^.
            If (IsSyncfusion = False) AndAlso (Me.IsPivotTable = False) Then
                ' <<DOMAIN>> is joined directly to "Content/" with no slash, so the domain that
                ' replaces it needs its own trailing slash. The Else branch instead adds "/" after
                ' MainDomain itself.
                .AppendLine("	<link href=""<<DOMAIN>>Content/assets/plugins/jquery-ui/themes/base/minified/jquery-ui.min.css"" rel=""stylesheet"" />")
                .AppendLine("	<link href=""<<DOMAIN>>Content/assets/plugins/bootstrap/css/bootstrap.min.css"" rel=""stylesheet"" />")
                .AppendLine("	<link href=""<<DOMAIN>>Content/assets/css/animate.min.css"" rel=""stylesheet"" />")
                .AppendLine("	<link href=""<<DOMAIN>>Content/assets/css/style.min.css"" rel=""stylesheet"" />")
                .AppendLine("<link href=""<<DOMAIN>>Content/assets/css/style-responsive.min.css"" rel=""stylesheet"" />")
                .AppendLine("	<link href=""<<DOMAIN>>Content/assets/css/theme/default.css"" rel=""stylesheet"" id=""theme"" />")
                .AppendLine("	<!-- ================== END BASE CSS STYLE ================== -->")

                .AppendLine("	<!-- ================== BEGIN PAGE LEVEL STYLE ================== -->")
                .AppendLine("	<link href=""<<DOMAIN>>Content/assets/plugins/jquery-jvectormap/jquery-jvectormap-1.2.2.css"" rel=""stylesheet"" />")
                .AppendLine("	<link href=""<<DOMAIN>>Content/assets/plugins/bootstrap-datepicker/css/datepicker.css"" rel=""stylesheet"" />")
                .AppendLine("	<link href=""<<DOMAIN>>Content/assets/plugins/bootstrap-datepicker/css/datepicker3.css"" rel=""stylesheet"" />")
                .AppendLine("	<link href=""<<DOMAIN>>Content/assets/plugins/gritter/css/jquery.gritter.css"" rel=""stylesheet"" />")
                .AppendLine("	<link href=""<<DOMAIN>>Content/assets/plugins/nvd3/build/nv.d3.css"" rel=""stylesheet"" />")

                ' These two stylesheets are absolute links. They do not go through <<DOMAIN>>, so
                ' the domain settings never change them.
                .AppendLine("	<link rel=""stylesheet"" type=""text/css"" href=""https://docs.dhtmlx.com/pivot/codebase/pivot.css"">")
                .AppendLine("	<link href=""https://fonts.googleapis.com/css?family=Roboto:400,500"" rel=""stylesheet"">")


                .AppendLine("	<!-- ================== END PAGE LEVEL STYLE ================== -->")
                .AppendLine("<!-- ================== BEGIN BASE JS ================== -->")
                .AppendLine("<script src=""<<DOMAIN>>Content/assets/plugins/pace/pace.min.js""></script>")
                .AppendLine("<script src=""<<DOMAIN>>Content/assets/plugins/pace/masonry.js""></script>")
                .AppendLine("<!-- ================== END BASE JS ================== -->")
                ' Here the file list goes into the head after the base scripts, so object scripts
                ' load before the body is parsed.
                .AppendLine("^^SCRIPTFILES^^")
            Else
                ' In this branch MainDomain is concatenated directly, and the paths use lowercase
                ' "content" with a leading slash.
                .AppendLine("	<link href=""" + MainDomain + "/content/assets/plugins/jquery-ui/themes/base/minified/jquery-ui.min.css"" rel=""stylesheet"" />")
                .AppendLine("	<link href=""" + MainDomain + "/content/assets/css/style.min.css"" rel=""stylesheet"" />")
                .AppendLine("	<link href=""" + MainDomain + "/font-awesome/4.3.0/css/font-awesome.min.css"" rel=""stylesheet"" />")
                .AppendLine("   <link href=""" & MainDomain & "/content/assets/css/bootstrap.min.css"" rel=""stylesheet"">")
                .AppendLine("<script src=""" + MainDomain + "/js/assets/external/jquery-1.10.2.min.js""></script>")
                .AppendLine("<script src=""" & MainDomain & "/js/assets/external/jquery.easing.1.3.min.js""></script>")
                .AppendLine("<script src=""" & MainDomain & "/js/assets/external/jsrender.min.js""></script>")
                .AppendLine("<script src=""" & MainDomain & "/16.1.0.37/js/web/ej.web.all.min.js""></script>")
                ' The ^^SCRIPTFILES^^, ^^SCRIPTFILESALT^^ and ^^CSSFILESALT^^ tokens exist only in
                ' this branch. The file lists built in Generate reach the page only when a
                ' Syncfusion or pivot page is produced.
                .AppendLine("^^SCRIPTFILES^^")
                ' This inline fallback script must stay after the CDN script tags above. The
                ' typeof checks only mean something once those tags have been given a chance to
                ' load.
                .AppendLine("<script>")
                ' If jQuery did not load from MainDomain, the same files are written again from
                ' AlternateDomain. document.write only takes effect while the page is still being
                ' parsed, which is why this block stays inline in the head.
                .AppendLine("if (typeof jQuery == ""undefined"") {// If CDN fails, jQuery returns undefined")
                ' AlternateDomain is inserted unescaped into a single-quoted JavaScript string
                ' that decodeURIComponent then reads. A quote or a percent sign in the domain
                ' would change the written markup.
                .AppendLine("document.write(decodeURIComponent('%3Cscript src=""" & AlternateDomain & "/js/assets/external/jquery-1.10.2.min.js"" %3E%3C/script%3E'));")
                .AppendLine("document.write(decodeURIComponent('%3Cscript src=""" & AlternateDomain & "/js/assets/external/jquery.easing.1.3.min.js"" %3E%3C/script%3E'));")
                .AppendLine("document.write(decodeURIComponent('%3Cscript src=""" & AlternateDomain & "/js/assets/external/jsrender.min.js"" %3E%3C/script%3E'));")
                .AppendLine("document.write(decodeURIComponent('%3Cscript src=""" & AlternateDomain & "/16.1.0.37/js/web/ej.web.all.min.js"" %3E%3C/script%3E'));")
                .AppendLine("^^SCRIPTFILESALT^^")
                .AppendLine("}")
                ' The ej check runs separately from the jQuery check. The stylesheets are
                ' rewritten only when the Syncfusion script is missing, and the per-object CSS
                ' entries collected at 659 are written here.
                .AppendLine("if (typeof ej == ""undefined"") { // If CDN fails, ej returns undefined.")
                .AppendLine("document.write(decodeURIComponent('%3Clink rel=""stylesheet"" href=""" & AlternateDomain & "/16.1.0.37/js/web/flat-azure/ej.web.all.min.css"" %3C/%3E'));")
                .AppendLine("document.write(decodeURIComponent('%3Clink rel=""stylesheet"" href=""" & AlternateDomain & "/content/assets/plugins/jquery-ui/themes/base/minified/jquery-ui.min.css"" %3C/%3E'));")
                .AppendLine("document.write(decodeURIComponent('%3Clink rel=""stylesheet"" href=""" & AlternateDomain & "/content/assets/css/style.min.css"" %3C/%3E'));")
                .AppendLine("document.write(decodeURIComponent('%3Clink rel=""stylesheet"" href=""" & AlternateDomain & "/font-awesome/4.3.0/css/font-awesome.min.css"" %3C/%3E'));")
                .AppendLine("document.write(decodeURIComponent('%3Clink rel=""stylesheet"" href=""" & AlternateDomain & "/content/assets/css/bootstrap.min.css"" %3C/%3E'));")
                .AppendLine("^^CSSFILESALT^^")
                .AppendLine("}")
                .AppendLine("</script>")
            End If
            .AppendLine("</head>")
            ' BodyStyle already carries its own surrounding spaces and quotes. An empty value
            ' leaves a bare body tag.
            .AppendLine("<body " & BodyStyle & " >")
            ' The loader and page-container wrapper are written only when the page is neither a
            ' pivot table nor Syncfusion.
            If (Not IsPivotTable) AndAlso (Not IsSyncfusion = True) Then
                ' The loader and page-container elements belong to the non-Syncfusion asset set
                ' loaded in the first head branch.
                .AppendLine("<div id=""page-loader"" class=""fade in""><span class=""spinner""></span></div>")
                .AppendLine("<div id=""page-container"" class=""fade"">")
            End If

            ' The header div gets HeaderStyle as its attribute text, so the template's title font
            ' and margins apply to the h1 inside it.
            .AppendLine("           <div " & HeaderStyle & " id=""content"" class="""">")
            .AppendLine("               <h1 class=""page-header"">^^PAGEHEADER^^ <small>^^HEADERDESC^^</small></h1>")
            .AppendLine("           </div>")
            ' GetStyle returns an empty string unless MasonryLayout is set, so this line adds only
            ' a blank line in that case.
            .AppendLine(GetStyle())
            .AppendLine("^^BODY^^")
            ' This closes the page-container div opened above. Both use the same condition, so the
            ' markup stays balanced for every page type.
            If (Not IsPivotTable) AndAlso (Not IsSyncfusion = True) Then .AppendLine("</div>")
            .AppendLine("<script>")
            If (Not IsPivotTable) AndAlso (Not IsSyncfusion = True) Then
                .AppendLine("$(document).ready(function() {")
                .AppendLine("App.init();")
                .AppendLine("Dashboard.init();")
                .AppendLine("});")
            End If
            ' The ready handler above refers to Dashboard, which is only defined by the script
            ' Generate puts here. This works because jQuery runs the handler after the document is
            ' parsed, and by then this assignment has executed.
            .AppendLine("^^SCRIPT^^")



            .AppendLine("</script>")
            .AppendLine("</body>")

            .AppendLine("</html>")


        End With

        Return Dashboard.ToString

    End Function

    ''' <summary>
    ''' GetStyle returns a fixed stylesheet for #wrapper, #list and .item, with two narrow-screen
    ''' media queries. Nothing in it depends on the page's fields apart from the MasonryLayout gate.
    ''' </summary>
    Private Function GetStyle() As String
        If MasonryLayout = False Then Return ""
        Dim SB As New System.Text.StringBuilder()
        With SB
            .AppendLine("<style>")
            .AppendLine("#wrapper")
            .AppendLine("		{")
            .AppendLine("			max-width: 90em; /* 960 px */")
            .AppendLine("			margin: 0 auto;")
            .AppendLine("}")
            .AppendLine("			#list")
            .AppendLine("			{")
            .AppendLine("				width: 103.125%; /* 990px */")
            .AppendLine("				overflow: hidden;")
            .AppendLine("				margin-left: -1.562%; /* 15px */")
            .AppendLine("				margin-bottom: -1.875em; /* 30px */")
            .AppendLine("			}")
            .AppendLine("				.item")
            .AppendLine("				{")
            .AppendLine("					width: 100%; /* 300px */")
            .AppendLine("					background-color: #fff;")
            .AppendLine("					background-color: rgba( 255, 255, 255, .5 );")
            .AppendLine("					float: left;")
            .AppendLine("					margin: 0 1.515% 1.875em; /* 15px 30px */ ")
            .AppendLine("				}")
            .AppendLine("		@media only screen and ( max-width: 40em ) /* 640px */")
            .AppendLine("		{")
            .AppendLine("			.item")
            .AppendLine("			{")
            .AppendLine("				width: 100%; /* 305px */")
            .AppendLine("				margin-bottom: 0.938em; /* 15px */")
            .AppendLine("			}")
            .AppendLine("		}")
            .AppendLine("		@media only screen and ( max-width: 20em ) /* 320px */")
            .AppendLine("		{")
            .AppendLine("			#list")
            .AppendLine("			{")
            .AppendLine("				width: 100%;")
            .AppendLine("				margin-left: 0;")
            .AppendLine("			}")
            .AppendLine("				.item")
            .AppendLine("				{")
            .AppendLine("					width: 100%;")
            .AppendLine("					margin-left: 0;")
            .AppendLine("					margin-right: 0;")
            .AppendLine("				}")
            .AppendLine("		}")



            .AppendLine("</style>")
        End With
        Return SB.ToString

    End Function

    ''' <summary>
    ''' Generate runs in a fixed order. It resets the script buffers and the base file list, gets
    ''' the skeleton, fills the header placeholders, then builds the body in tab or flat mode. After
    ''' that it assembles the Dashboard script, merges each object's file list without duplicates,
    ''' fills the file placeholders, and finally replaces &lt;&lt;DOMAIN&gt;&gt;.
    ''' </summary>
    Public Overrides Function Generate(ByVal ErrorMessage As String) As String
        ' LstJSFiles also serves as the duplicate filter for object file lists later in this
        ' method. Clearing it here resets both the base list and the set of entries already
        ' written, so every call starts from scratch.
        LstJSFiles.Clear()
        Scripts.Clear()
        ScriptInit.Clear()

        ' This marker entry is added even for Syncfusion pages, so ^^SCRIPTFILES^^ is never
        ' entirely empty.
        LstJSFiles.Add("<!-- ================== BEGIN BASE JS ================== -->")
        ' Only IsSyncfusion is checked here. IsPivotTable has no effect on which base scripts are
        ' listed.
        If IsSyncfusion = False Then

            LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/jquery/jquery-1.9.1.min.js""></script>")
            LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/jquery/jquery-migrate-1.1.0.min.js""></script>")
            LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/jquery-ui/ui/minified/jquery-ui.min.js""></script>")
            LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/bootstrap/js/bootstrap.min.js""></script>")
            ' The IE conditional comment is split into separate list entries, so the shim scripts
            ' between them come out wrapped, in the same order they were added.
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


        Dim SB As New System.Text.StringBuilder()
        ' GetDashboardPage runs RefreshStyles first, so the body and header attributes reflect the
        ' current PageTemplate before any placeholder is filled.
        Dim InnerHTML As String = GetDashboardPage()
        ' Replace with CompareMethod.Text matches the placeholder regardless of case. Header and
        ' HeaderDesc are inserted without HTML encoding, so any markup in them is rendered.
        InnerHTML = Replace(InnerHTML, "^^MAINTITLE^^", Me.Header, , , CompareMethod.Text)
        ' Each Replace runs over the whole text built so far. Placeholder text that appears inside
        ' Header or HeaderDesc would also be replaced by the later steps.
        InnerHTML = Replace(InnerHTML, "^^PAGEHEADER^^", Me.Header, , , CompareMethod.Text)
        InnerHTML = Replace(InnerHTML, "^^HEADERDESC^^", Me.HeaderDesc, , , CompareMethod.Text)

        ' tabSB collects the complete body: either the tab strip with its panes, or the objects'
        ' HTML in list order.
        Dim tabSB As New System.Text.StringBuilder()
        Dim JavaScript As New System.Text.StringBuilder()

        ' In tab mode, lstPages drives the output. The page's own Objects appear only through its
        ' entry in lstPages, which AddPageInTab adds first.
        If lstPages.Count > 0 Then

            ' The tab strip is built first and the panes second. Both read TabID, so the ids must
            ' be set in this first loop before the second one runs.
            tabSB.AppendLine("<ul class=""nav nav-tabs nav-justified "" role=""tablist"">")


            For i As Integer = 0 To lstPages.Count - 1
                Dim tp As dbPage = lstPages(i)
                ' A new GUID in "N" format gives 32 hex digits with no hyphens, which is usable as
                ' an element id. The id changes on every Generate call, and it is written onto
                ' each listed page, including pages other than this one.
                tp.TabID = System.Guid.NewGuid().ToString("N").ToLower()

                tabSB.AppendLine("<li class=""" & If(i = 0, "active", "") & """>")
                ' The link's href is "#" plus the same TabID later used as the pane id, which is
                ' how each tab link finds its pane. tp.Header is inserted unencoded.
                tabSB.AppendLine("<a class=""nav-link "" data-toggle=""tab"" href=""#" & tp.TabID & """ role=""tab""><i class=""fa fa-list""></i>" & tp.Header & "</a>")
                tabSB.AppendLine("</li>")
            Next
            tabSB.AppendLine("</ul>")


            tabSB.AppendLine("<div class=""tab-content"">")

            ' This loop walks lstPages in the same order as the tab loop, so pane order matches
            ' tab order.
            For Each p As dbPage In lstPages

                Dim pSB As New System.Text.StringBuilder()
                ' The reference check p Is lstPages(0) marks only the first pane as shown and
                ' active, which matches the "active" class given to the first tab.
                pSB.AppendLine("<div class=""tab-pane fade" & If(p Is lstPages(0), " in show active", "") & """ id=""" & p.TabID & """ role=""tabpanel"">")

                ' A page whose Objects is Nothing still gets an empty pane, so its tab still has a
                ' target.
                If Not p.Objects Is Nothing Then
                    For Each itm As dbObjectBase In p.Objects
                        ' Build must run before HTML, Script and FunctionCall are read, because
                        ' those values are read from the item only after it has been built.
                        itm.Build()
                        pSB.AppendLine(itm.HTML)
                        ' Scripts and ScriptInit are fields, cleared at the start of Generate,
                        ' so they hold only what this call appends.
                        If Not Trim(itm.Script) = "" Then Scripts.AppendLine(itm.Script)
                        If Not Trim(itm.FunctionCall) = "" Then ScriptInit.AppendLine(itm.FunctionCall)
                    Next
                End If

                ' In tab mode the error text is written into every tab pane. It is inserted as is,
                ' without HTML encoding.
                If Not Trim(ErrorMessage) = "" Then pSB.AppendLine("<div>Error in dashboard generation. " + ErrorMessage + "</div>")
                pSB.AppendLine("</div>")
                tabSB.AppendLine(pSB.ToString())
            Next


            tabSB.AppendLine("</div>")

        Else

            ' In flat mode only this page's own Objects are rendered. A Nothing list produces an
            ' empty body apart from any error block.
            If Not Objects Is Nothing Then

                For Each itm As dbObjectBase In Objects
                    itm.Build()
                    tabSB.AppendLine(itm.HTML)
                    If Not Trim(itm.Script) = "" Then Scripts.AppendLine(itm.Script)
                    If Not Trim(itm.FunctionCall) = "" Then ScriptInit.AppendLine(itm.FunctionCall)
                Next
            End If

            If Not Trim(ErrorMessage) = "" Then tabSB.AppendLine("<div>Error in dashboard generation. " + ErrorMessage + "</div>")
        End If
        ' ^^BODY^^ is replaced after the header placeholders, so HTML produced by objects is never
        ' searched for ^^PAGEHEADER^^ or ^^HEADERDESC^^. It is still searched by the script, file
        ' and domain replacements that follow.
        InnerHTML = Replace(InnerHTML, "^^BODY^^", tabSB.ToString(), , , CompareMethod.Text)

        ' The Dashboard module is an immediately invoked function that returns an object with a
        ' single init method. The collected FunctionCall lines become that method's body.
        JavaScript.AppendLine("var Dashboard = function () {")
        JavaScript.AppendLine("  ""use strict"";")
        JavaScript.AppendLine("      return {")
        JavaScript.AppendLine("          init: function () {")

        JavaScript.AppendLine(ScriptInit.ToString())
        JavaScript.AppendLine("}")
        JavaScript.AppendLine("};")
        JavaScript.AppendLine("}();")
        ' HTMLHelper.ColorScript output follows the module and comes before the object scripts in
        ' the final ^^SCRIPT^^ text.
        JavaScript.AppendLine(HTMLHelper.ColorScript())

        ' The Dashboard module and ColorScript come before the object scripts, separated by a
        ' blank line.
        Dim strJS As String = JavaScript.ToString() + vbCrLf + vbCrLf + Scripts.ToString()

        InnerHTML = Replace(InnerHTML, "^^SCRIPT^^", strJS, , , CompareMethod.Text)

        ' The base list entries are written as they are, still holding <<DOMAIN>>. The final
        ' Replace at the end of Generate turns them into MainDomain.
        Dim SBJSFiles As New System.Text.StringBuilder()
        For Each s As String In Me.LstJSFiles
            SBJSFiles.AppendLine(s)
        Next

        Dim SBJSFilesAlt As New System.Text.StringBuilder()
        Dim SBCSSFilesAlt As New System.Text.StringBuilder()

        ' filePages mirrors the pages rendered in the body, so files are gathered from exactly the
        ' objects that were built. It is a copy, so adding Me to it never alters lstPages.
        Dim filePages As New List(Of dbPage)(lstPages)
        If filePages.Count = 0 Then filePages.Add(Me)
        For Each fp As dbPage In filePages
        If fp.Objects Is Nothing Then Continue For
        For Each itm As dbObjectBase In fp.Objects
            ' This loop runs after every object was built in the body step, so each item's
            ' LstJSFiles is read in its post-Build state.
            For Each lst As String In itm.LstJSFiles
                ' Contains compares the raw entry, before any domain is substituted, as an exact
                ' case-sensitive string. For example, two charts that list the identical script
                ' tag produce one line, while tags differing only in letter case produce two.
                If Not LstJSFiles.Contains(lst) Then

                    ' This Replace uses the default binary comparison, so only an exact
                    ' "<<DOMAIN>>" is swapped here. The alternate copy below ignores case.
                    SBJSFiles.AppendLine(Replace(lst, "<<DOMAIN>>", Me.MainDomain))


                    ' The alternate copy keeps the same tag but points at AlternateDomain. It is
                    ' written only by the fallback blocks, which run when jQuery or ej is
                    ' undefined.
                    Dim lst2 As String = Replace(lst, "<<DOMAIN>>", Me.AlternateDomain, , , CompareMethod.Text)

                    ' Escaping < and > keeps the inline script from holding literal tag text,
                    ' where a "</script>" would end the block early. decodeURIComponent turns %3C
                    ' and %3E back into < and > when the page loads. Any other "%" in a file entry
                    ' is also read as an escape.
                    lst2 = Replace(lst2, "<", "%3C")
                    lst2 = Replace(lst2, ">", "%3E")

                    ' An entry is sorted by whether ".css" appears anywhere in it, ignoring case.
                    ' Stylesheets go to the ej fallback and everything else goes to the jQuery
                    ' fallback.
                    If lst.ToLower.Contains(".css") Then
                        ' Fallback stylesheets land inside the ej check in the head, so they are
                        ' written only when the Syncfusion script object is missing.
                        SBCSSFilesAlt.AppendLine("document.write(decodeURIComponent('" & lst2 & "'));")
                    Else
                        SBJSFilesAlt.AppendLine("document.write(decodeURIComponent('" & lst2 & "'));")
                    End If
                    ' Adding the raw entry here makes every later object that lists the same entry
                    ' skip it, so each file appears once per page.
                    Me.LstJSFiles.Add(lst)
                End If
            Next
        Next
        Next

        ' The three file placeholders are filled together. On a non-Syncfusion, non-pivot page
        ' only ^^SCRIPTFILES^^ exists, so the two alternate lists are built but find nothing to
        ' replace.
        InnerHTML = Replace(InnerHTML, "^^SCRIPTFILES^^", SBJSFiles.ToString(), , , CompareMethod.Text)
        InnerHTML = Replace(InnerHTML, "^^SCRIPTFILESALT^^", SBJSFilesAlt.ToString(), , , CompareMethod.Text)
        InnerHTML = Replace(InnerHTML, "^^CSSFILESALT^^", SBCSSFilesAlt.ToString(), , , CompareMethod.Text)

        ' This last Replace turns every remaining <<DOMAIN>> into MainDomain: those in the
        ' skeleton, in the base list, and in any object HTML or script. Because it uses binary
        ' comparison, only the exact uppercase token matches.
        Return Replace(InnerHTML, "<<DOMAIN>>", MainDomain)

    End Function

    ''' <summary>
    ''' Same as Generate with no error text, so no error block is written.
    ''' </summary>
    Public Overrides Function Generate() As String


        ' Passing an empty string means the Trim checks in the body step find no error text.
        Return Generate("")


    End Function

    ''' <summary>
    ''' The parameters share the property names, so Me is needed to set the fields before
    ''' generating.
    ''' </summary>
    Public Overrides Function Build(ByVal MainDomain As System.String, ByVal AlternateDomain As String) As String
        ' These assignments persist on the page, so a later Generate() call without arguments
        ' reuses the same domains.
        Me.MainDomain = MainDomain
        Me.AlternateDomain = AlternateDomain
        Return Generate("")
    End Function

    ''' <summary>
    ''' The value is written without quotes, which works only because it has no spaces. If the base
    ''' returns "", the result is "  style=background:#404040".
    ''' </summary>
    Public Overrides Function ContainerStyle() As String
        ' The two leading spaces keep the added attribute separate from whatever text the base
        ' method returns.
        Dim tmp As String = MyBase.ContainerStyle()
        tmp = tmp + "  style=background:#404040"
        Return tmp
    End Function

    Public Overrides Function ContainerTitleStyle() As String

        ' The result starts with no space, so any caller joining it to other tag text must add the
        ' separator itself.
        Return "style=font-color:white"
    End Function


#Region "IDisposable Support"
    ''' <summary>
    ''' disposedValue guards the cleanup, so a second Dispose call does nothing.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' disposedValue is set even when disposing is False, so a later Dispose(True) frees
        ' nothing.
        If Not Me.disposedValue Then
            ' Cleanup of the builders, header text and object list happens only for an explicit
            ' Dispose, meaning when disposing is True.
            If disposing Then
                ' After this, Scripts, ScriptInit and Objects are Nothing, so Generate cannot run
                ' on this page again.
                Scripts = Nothing
                ScriptInit = Nothing
                Me.Header = ""
                Me.HeaderDesc = ""
                If Not Objects Is Nothing Then
                    ' Clear empties the list for every holder of the same list instance, not only
                    ' this page.
                    Objects.Clear()
                End If
                Objects = Nothing
            End If

        End If
        Me.disposedValue = True
    End Sub


    Public Sub Dispose() Implements IDisposable.Dispose
        ' Dispose() always passes True, so calling it runs the full managed cleanup once. Any
        ' later call is skipped by the disposedValue flag.
        Dispose(True)
    End Sub
#End Region


End Class
