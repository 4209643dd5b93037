' Turns a DataTable into a dbPage of stat labels, charts, grids and pivot views. The items come
' either from the caller or, when the caller added none, from classifying the table's columns into
' measures, dimensions and dates. Each Add method copies dashboard-wide settings onto the item and
' appends a ChartInfo to LstCharts; the chart overloads also take widths from a 12-column row
' counter kept across calls. GeneratePage runs Prepare only on an empty list, then renders
' LstCharts in order inside titled containers and template panels. Aggregations are SQL text run
' against the in-memory table, and the date helpers add working columns to the source table for
' the length of one query.
Imports Color = System.Drawing.Color
Imports System.Xml
Imports Logic.NET.HTMLDashboardObjects
Imports System.Text


''' <summary>
''' Serializable together with the nested ChartInfo; inside ChartInfo, the panel reference is the
''' one member kept out of binary serialization.
''' </summary>
<Serializable()>
Public Class LogicDashboard
    Implements IDisposable
    ''' <summary>
    ''' Raised through UpdateStatus with a progress message at each stage of GeneratePage. It also
    ''' carries an exception's message when GetMonthComparionDetails or GetWeekDayNameWiseTable
    ''' fail. Handlers run synchronously, on the thread that called GeneratePage.
    ''' </summary>
    Public Event Status(ByVal Status As String)
    Public Event Progress(ByVal Max As Integer, ByVal Value As Integer)
    ''' <summary>
    ''' Header text for the page, set only by the constructors. GeneratePage uses the header
    ''' "Dashboard" when VarTitle is blank, and in that case VarSubTitle is not copied to the page.
    ''' </summary>
    Dim VarTitle, VarSubTitle As String
    ''' <summary>
    ''' Prepare and GeneratePage each build their own dbTemplateManager from this value: one
    ''' supplies widths for generated charts, the other hands out panels while rendering.
    ''' </summary>
    Property DbTemplate As dbTemplateManager.dbTemplateType = dbTemplateManager.dbTemplateType.Template2
    ''' <summary>
    ''' When True, Prepare asks the template manager for each single-measure chart object through
    ''' GetChartObjectAdv instead of rotating through its own chart types.
    ''' </summary>
    Public Property UseChartTypesFromTemplate As Boolean = False
    ''' <summary>
    ''' When True, Prepare adds no stat labels at all, the comparison labels included; charts are
    ''' still generated.
    ''' </summary>
    Public Property DoNotPlotLabels As Boolean
    ''' <summary>
    ''' Consulted only for grouped results of 20 or more rows in Prepare's per-column pass: True
    ''' plots them as a full-width grid instead of a column, line or area chart.
    ''' </summary>
    Public Property PlotTables As Boolean
    ''' <summary>
    ''' Forces every chart passed through either AddChart overload to the Grid chart type. It is
    ''' applied after any comparison series has been set up.
    ''' </summary>
    Public Property PlotTablesOnly As Boolean = False
    ''' <summary>
    ''' When above zero, generated charts keep only the top N groups: Prepare gives those charts a
    ''' descending sort, SetDataSource turns the value into a TOP clause, and titles gain a "Top N"
    ''' prefix. Zero or less keeps every group.
    ''' </summary>
    Public Property RecordsToFetch As Integer
    Property AddPivotChartInDB As Boolean = True
    ''' <summary>
    ''' Items in the order they will be rendered. Nothing here clears the list, so it grows across
    ''' calls; once it holds anything, GeneratePage no longer runs the automatic analysis.
    ''' </summary>
    Property LstCharts As New List(Of ChartInfo)
    Public Property EnableZooming As Boolean
    Public Property EnableCrossHair As Boolean
    Public Property Enable3D As Boolean
    Public Property ObjectCount As Integer
    ''' <summary>
    ''' Copied to every chart and grid added through AddChart or AddGrid; pivot tables take
    ''' PivotTheme instead.
    ''' </summary>
    Public Property ChartTheme As String = "flat-azure"
    Public Property PageTemplate As String = ""
    Public Property FrozeRowHeader As Boolean = True
    Public Property FrozeColumnHeader As Boolean = True
    Public Property AllowFiltering As Boolean = True
    Public Property EnableColumnResizing As Boolean = True
    Public Property EnableToolTip As Boolean = True
    Public Property HideRowGrandTotal As Boolean
    Public Property HideColGrandTotal As Boolean
    Public Property GroupByDateInPivotTable As Boolean
    Public Property PivotTheme As String = "flat-azure"
    Public Property PivotAppearance As String
    Public Property PivotPageTemplate As String = ""
    Public Property ShowMajorGridLinesXAxis As Boolean
    Public Property ShowMajorGridLinesYAxis As Boolean
    Public Property ShowMinorGridLinesXAxis As Boolean
    Public Property ShowMinorGridLinesYAxis As Boolean
    Public Property LoadChartOnStartupDateRangeIndex As Integer = 1
    Public Property LoadTableOnStartupDateRangeIndex As Integer
    Public Property ChartFromDate As String
    Public Property ChartToDate As String
    Public Property TableFromDate As String
    Public Property TableToDate As String
    ''' <summary>
    ''' Copied onto each stat label in AddLabel, overriding the label's own setting.
    ''' </summary>
    Public Property IncludeSparklines As Boolean = False
    ''' <summary>
    ''' Copied to ShowPieLabels on every chart passing through either AddChart overload.
    ''' </summary>
    Public Property ShowDataLabelsInPieChart As Boolean = False


    Sub New()
    End Sub
    ''' <summary>
    ''' Subtitle is kept only alongside a non-blank title; GeneratePage shows neither when the title
    ''' is blank.
    ''' </summary>
    Sub New(ByVal Title As String, ByVal SubTitle As String)
        VarTitle = Title
        VarSubTitle = SubTitle
    End Sub
    Sub New(ByVal Title As String)
        VarTitle = Title
        VarSubTitle = ""
    End Sub


    Public Property DashboardObjectDefinition As String = "column,pie,line,area,funnel,semipie"
    ''' <summary>
    ''' Copied to each chart in AddChart. At Medium, Large or ExtraLarge it also widens a chart
    ''' requested at width 4 with fewer than 10 rows to width 6.
    ''' </summary>
    Public Property ChartHeight As dbChartBase.enumChartHeight = dbChartBase.enumChartHeight.Small
    ''' <summary>
    ''' Comma-separated codes chosen for date columns, matched with List.Contains on the split text,
    ''' so a space beside a code stops it matching. As used here: 0 keeps the plain date, 1 month, 2
    ''' calendar year, 3 weekday, 4 month compared across years, 5 weekday compared across months, 6
    ''' financial year starting in April. Code 6 also switches the years of code 4 and of
    ''' GroupByDates to financial years. Blank turns off every period chart.
    ''' </summary>
    Public Property DashboardDateGrouping As String = ""
    Public Property DashboardDefauldDateRange As Integer = -1
    ''' <summary>
    ''' Any value other than None puts Prepare in comparison mode. The first date column is replaced
    ''' by Period and Period_Flag, and the labels compare the current period with the previous one.
    ''' The two-measure chart and the dimension-pair charts are skipped, and every per-column chart
    ''' is also grouped by Period.
    ''' </summary>
    Public Property ComparisonChartType As enumComparisonChartType = enumComparisonChartType.None
    Public Property LabelIntersectAction As String = "none"
    Public Property AddPivotReportInDashboard As Boolean = False
    ''' <summary>
    ''' Zero turns off the drill-down chart; any other value n becomes the dbPivotChartType with
    ''' value n - 1.
    ''' </summary>
    Public Property DrillDownChartType As Int16 = 0

    Dim VarChartQueue As Queue(Of dbChartBase.dbChartType) = New Queue(Of dbChartBase.dbChartType)
    ''' <summary>
    ''' Columns still free in the current 12-column row, shared by every AddChart call on this
    ''' instance through NextContainer. Nothing resets it between pages, so a second GeneratePage
    ''' continues from the previous row's remainder.
    ''' </summary>
    Dim VarNextContainer As Integer = 12
    Dim ChartKeys As New Dictionary(Of String, String)

    Private Sub UpdateChartType(ByVal ParaChartInfo As ChartInfo)

        If VarChartQueue.Count = 0 Then
            Dim ChartTypes() = Split(DashboardObjectDefinition, ",")
        End If

    End Sub
    ''' <summary>
    ''' Adds a chart at a requested width, fitted to the shared row by NextContainer. Width 4 is
    ''' treated as a request for automatic sizing when data is present: 20 or more rows give 12, and
    ''' 10 to 19 rows give 6. Fewer rows give 6 at Medium or larger ChartHeight, otherwise 4.
    ''' Example: a 12-row chart requested at 4 becomes 6; with 12 columns free, NextContainer grants
    ''' 6 and leaves 6, and an Auto legend moves to the right.
    ''' </summary>
    Public Sub AddChart(ByVal Chart As dbChart, ByVal Title As String, ByVal ColSpan As Int16)

        ' Once the list holds ObjectCount items or more, further charts are ignored. Zero means no
        ' limit. Labels, grids and pivots also count toward the list size, but they are added
        ' without this check.
        If ObjectCount > 0 And (LstCharts.Count >= ObjectCount) Then Exit Sub


        ' Only width 4 is reconsidered, so callers passing 6 or 12 keep that request; a chart that
        ' has no data source yet stays at 4.
        If Chart.DataSource IsNot Nothing AndAlso ColSpan = 4 Then
            If Chart.DataSource.Rows.Count >= 20 Then
                ColSpan = 12
            ElseIf Chart.DataSource.Rows.Count >= 15 Then
                ColSpan = 6
            ElseIf Chart.DataSource.Rows.Count >= 10 Then
                ColSpan = 6
            Else
                If ChartHeight = dbChart.enumChartHeight.Medium OrElse ChartHeight = dbChart.enumChartHeight.Large OrElse ChartHeight = dbChart.enumChartHeight.ExtraLarge Then
                    ColSpan = 6
                Else
                    ColSpan = 4
                End If

            End If

        End If

        ' The width is fitted to the row before the legend is placed, because the legend rule
        ' below depends on the granted width, which can differ from the request. For example, a
        ' request of 6 with 8 columns left is granted 8.
        ColSpan = NextContainer(ColSpan)
        ' Dashboard-wide display settings overwrite whatever the caller set on the chart, so they
        ' have to be changed on this class, not on the chart.
        Chart.EnableZooming = EnableZooming
        Chart.Enable3D = Enable3D
        Chart.EnableCrossHair = EnableCrossHair
        Chart.ChartTheme = ChartTheme
        Chart.ChartHeight = ChartHeight
        Chart.ShowMajorGridLinesXAxis = ShowMajorGridLinesXAxis
        Chart.ShowMinorGridLinesXAxis = ShowMinorGridLinesXAxis
        Chart.ShowMajorGridLinesYAxis = ShowMajorGridLinesYAxis
        Chart.ShowMinorGridLinesYAxis = ShowMinorGridLinesYAxis
        Chart.ShowPieLabels = ShowDataLabelsInPieChart
        Chart.LabelIntersectAction = LabelIntersectAction

        Dim ChartInfoObj = New ChartInfo
        ChartInfoObj.Chart = Chart


        ' In comparison mode a chart without series becomes a column chart split by a Period
        ' series, with the data source's first column as x and its last column as y. This reads
        ' DataSource directly, so such a chart needs a data source before the call, or a
        ' NullReferenceException is thrown.
        If ComparisonChartType <> enumComparisonChartType.None Then
            If Chart.SeriesDef.Count = 0 Then
                Chart.AddSeries("Period", "Period", dbChart.SeriesType.Bar)
                Chart.xAxisFieldName = Chart.DataSource.Columns(0).ColumnName
                Chart.yAxisFieldName = Chart.DataSource.Columns(Chart.DataSource.Columns.Count - 1).ColumnName
                Chart.ChartType = dbChart.dbChartType.Column
            End If
        End If
        ' Applied after the comparison setup so that the grid type replaces the column type chosen
        ' above.
        If PlotTablesOnly Then
            Chart.ChartType = dbChartBase.dbChartType.Grid
        End If
        ' Rotation is reset to 0 for every chart, replacing any value set before the call.
        Chart.LabelRotation = 0


        Chart.ChartTitle = Title
        ' The chart keeps the raw title, while the ChartInfo title used for the container heading
        ' goes through GetFormatedDisplayText, so underscores turn into spaces and brackets are
        ' removed there.
        ChartInfoObj.Title = GetFormatedDisplayText(Title)
        ChartInfoObj.ColSpan = ColSpan
        ' An Auto legend is placed from the granted width: 4 keeps Auto, 6 goes right, and every
        ' other width (8, 12 or a remainder such as 10) goes on top. Explicit positions are left
        ' alone.
        If Chart.LegendPosition = dbChart.enumLegendPosition.Auto Then
            If ChartInfoObj.ColSpan = 4 Then
                Chart.LegendPosition = dbChartBase.enumLegendPosition.Auto
            ElseIf ChartInfoObj.ColSpan = 6 Then
                Chart.LegendPosition = dbChartBase.enumLegendPosition.Right
            Else
                Chart.LegendPosition = dbChartBase.enumLegendPosition.Top
            End If
        End If



        LstCharts.Add(ChartInfoObj)
    End Sub
    ''' <summary>
    ''' Adds a grid at a fixed width. It skips the ObjectCount limit and does not draw from the row
    ''' counter, so VarNextContainer is unchanged. Only the chart theme is copied onto it.
    ''' </summary>
    Public Sub AddGrid(ByVal Table As SyncfusionGrid, ByVal Title As String, ByVal ColSpan As Integer)
        Dim ChartInfoObj = New ChartInfo
        Table.ChartTheme = ChartTheme
        ChartInfoObj.Chart = Table
        ChartInfoObj.Title = Title
        ChartInfoObj.ColSpan = ColSpan

        LstCharts.Add(ChartInfoObj)
    End Sub
    ''' <summary>
    ''' Same setup as the width overload, but the width comes from a panel object. The three
    ''' sortable panel types become widths 4, 8 and 12 and are then dropped, so GeneratePage later
    ''' takes a fresh template panel of that width. Any other panel is kept, and the item keeps
    ''' ChartInfo's default width of 4. Unlike the other overload, the title is stored unformatted.
    ''' </summary>
    Public Sub AddChart(ByVal Chart As dbChart, ByVal Title As String, ByVal Panel As dbObjectBase)
        If ObjectCount > 0 And (LstCharts.Count >= ObjectCount) Then Exit Sub
        Chart.EnableZooming = EnableZooming
        Chart.Enable3D = Enable3D
        Chart.EnableCrossHair = EnableCrossHair
        Chart.ChartTheme = ChartTheme
        Chart.ChartHeight = ChartHeight
        Chart.ShowMajorGridLinesXAxis = ShowMajorGridLinesXAxis
        Chart.ShowMinorGridLinesXAxis = ShowMinorGridLinesXAxis
        Chart.ShowMajorGridLinesYAxis = ShowMajorGridLinesYAxis
        Chart.ShowMinorGridLinesYAxis = ShowMinorGridLinesYAxis
        Chart.LabelIntersectAction = LabelIntersectAction
        Chart.ShowPieLabels = ShowDataLabelsInPieChart

        If ComparisonChartType <> enumComparisonChartType.None Then
            If Chart.SeriesDef.Count = 0 Then
                Chart.AddSeries("Period", "Period", dbChart.SeriesType.Bar)
                Chart.xAxisFieldName = Chart.DataSource.Columns(0).ColumnName
                Chart.yAxisFieldName = Chart.DataSource.Columns(Chart.DataSource.Columns.Count - 1).ColumnName
                Chart.ChartType = dbChart.dbChartType.Column
            End If
        End If
        If PlotTablesOnly Then
            Chart.ChartType = dbChartBase.dbChartType.Grid
        End If

        Dim ChartInfoObj = New ChartInfo
        ' A Nothing panel matches none of the tests, so it behaves like a width-4 request with no
        ' panel.
        If TypeOf Panel Is dbSortablePanel4Col Then
            ChartInfoObj.ColSpan = 4
            Panel = Nothing
        ElseIf TypeOf Panel Is dbSortablePanel8Col Then
            ChartInfoObj.ColSpan = 8
            Panel = Nothing
        ElseIf TypeOf Panel Is dbSortablePanelFullWidth Then
            ChartInfoObj.ColSpan = 12
            Panel = Nothing
        End If

        ' A 4-column sortable panel, a Nothing panel or a kept panel reaches this point at width 4
        ' and is resized by row count exactly as in the other overload; widths 8 and 12 are kept.
        If Chart.DataSource IsNot Nothing AndAlso ChartInfoObj.ColSpan = 4 Then
            If Chart.DataSource.Rows.Count >= 20 Then
                ChartInfoObj.ColSpan = 12
            ElseIf Chart.DataSource.Rows.Count >= 15 Then
                ChartInfoObj.ColSpan = 6
            ElseIf Chart.DataSource.Rows.Count >= 10 Then
                ChartInfoObj.ColSpan = 6
            Else
                If ChartHeight = dbChart.enumChartHeight.Medium OrElse ChartHeight = dbChart.enumChartHeight.Large OrElse ChartHeight = dbChart.enumChartHeight.ExtraLarge Then
                    ChartInfoObj.ColSpan = 6
                Else
                    ChartInfoObj.ColSpan = 4
                End If

            End If

        End If


        ' The width goes through NextContainer even when a kept panel will decide the rendering,
        ' so every chart moves the shared row counter.
        ChartInfoObj.ColSpan = NextContainer(ChartInfoObj.ColSpan)
        If Chart.LegendPosition = dbChart.enumLegendPosition.Auto Then
            If ChartInfoObj.ColSpan = 4 Then
                Chart.LegendPosition = dbChartBase.enumLegendPosition.Auto
            ElseIf ChartInfoObj.ColSpan = 6 Then
                Chart.LegendPosition = dbChartBase.enumLegendPosition.Right
            Else
                Chart.LegendPosition = dbChartBase.enumLegendPosition.Top
            End If
        End If

        Chart.LabelRotation = 0
        Chart.ChartTitle = Title
        ChartInfoObj.Panel = Panel
        ChartInfoObj.Chart = Chart
        ChartInfoObj.Title = Title


        LstCharts.Add(ChartInfoObj)
    End Sub

    ''' <summary>
    ''' Labels get width 0 and no title. GeneratePage puts them straight on the page without a
    ''' panel, and they bypass both the ObjectCount limit and the row counter.
    ''' </summary>
    Public Sub AddLabel(ByVal Label As dbStatsLabel)
        Dim ChartInfoObj = New ChartInfo
        Label.IncludeSparklines = IncludeSparklines
        ChartInfoObj.Chart = Label
        ChartInfoObj.Title = ""
        ChartInfoObj.ColSpan = 0

        LstCharts.Add(ChartInfoObj)
    End Sub
    ''' <summary>
    ''' Panel handling matches the panel overload of AddChart: sortable panels become widths 4, 8 or
    ''' 12 and are dropped. There is no row-count resizing and no NextContainer call, so the shared
    ''' row counter is unchanged.
    ''' </summary>
    Public Sub AddPivotTable(ByVal Table As SyncfusionPivotTable, ByVal Title As String, ByVal Panel As dbObjectBase)
        Dim ChartInfoObj = New ChartInfo
        If TypeOf Panel Is dbSortablePanel4Col Then
            ChartInfoObj.ColSpan = 4
            Panel = Nothing
        ElseIf TypeOf Panel Is dbSortablePanel8Col Then
            ChartInfoObj.ColSpan = 8
            Panel = Nothing
        ElseIf TypeOf Panel Is dbSortablePanelFullWidth Then
            ChartInfoObj.ColSpan = 12
            Panel = Nothing
        End If
        ' Every pivot option is copied from this class, replacing values set on the table before
        ' the call.
        Table.EnableToolTip = EnableToolTip
        Table.AllowFiltering = AllowFiltering
        Table.HideColGrandTotal = HideColGrandTotal
        Table.GroupByDateInPivotTable = GroupByDateInPivotTable
        Table.HideRowGrandTotal = HideRowGrandTotal
        Table.FrozenColHeader = FrozeColumnHeader
        Table.FrozenRowHeader = FrozeRowHeader
        Table.ColumnResizing = EnableColumnResizing
        Table.PivotAppearence = PivotAppearance
        Table.PivotTheme = PivotTheme


        ChartInfoObj.Chart = Table
        ChartInfoObj.Title = Title
        ChartInfoObj.Panel = Panel

        LstCharts.Add(ChartInfoObj)
    End Sub


    ''' <summary>
    ''' Same as the panel overload but with an explicit width and no panel; GeneratePage itself uses
    ''' this overload for its pivot table at width 12.
    ''' </summary>
    Public Sub AddPivotTable(ByVal Table As SyncfusionPivotTable, ByVal Title As String, ByVal ColSpan As Integer)
        Dim ChartInfoObj = New ChartInfo
        Table.EnableToolTip = EnableToolTip
        Table.AllowFiltering = AllowFiltering
        Table.HideColGrandTotal = HideColGrandTotal
        Table.GroupByDateInPivotTable = GroupByDateInPivotTable
        Table.HideRowGrandTotal = HideRowGrandTotal
        Table.FrozenColHeader = FrozeColumnHeader
        Table.FrozenRowHeader = FrozeRowHeader
        Table.ColumnResizing = EnableColumnResizing
        Table.PivotAppearence = PivotAppearance
        Table.PivotTheme = PivotTheme


        ChartInfoObj.Chart = Table
        ChartInfoObj.Title = Title
        ChartInfoObj.ColSpan = ColSpan
        LstCharts.Add(ChartInfoObj)
    End Sub

    ''' <summary>
    ''' Stores a pivot chart with a width taken from the sortable panel type. None of the
    ''' dashboard-wide chart settings are copied, and GeneratePage does not give pivot charts a data
    ''' source, so the chart has to arrive with its own data.
    ''' </summary>
    Public Sub AddPivotChart(ByVal Table As SyncfusionPivotChart, ByVal Title As String, ByVal Panel As dbObjectBase)
        Dim ChartInfoObj = New ChartInfo
        If TypeOf Panel Is dbSortablePanel4Col Then
            ChartInfoObj.ColSpan = 4
            Panel = Nothing
        ElseIf TypeOf Panel Is dbSortablePanel8Col Then
            ChartInfoObj.ColSpan = 8
            Panel = Nothing
        ElseIf TypeOf Panel Is dbSortablePanelFullWidth Then
            ChartInfoObj.ColSpan = 12
            Panel = Nothing
        End If
        ChartInfoObj.Chart = Table
        ChartInfoObj.Title = Title
        ChartInfoObj.Panel = Panel


        LstCharts.Add(ChartInfoObj)
    End Sub

    Public Sub AddPivotChart(ByVal Table As SyncfusionPivotChart, ByVal Title As String, ByVal ColSpan As Integer)
        Dim ChartInfoObj = New ChartInfo
        ChartInfoObj.Chart = Table
        ChartInfoObj.Title = Title
        ChartInfoObj.ColSpan = ColSpan
        LstCharts.Add(ChartInfoObj)
    End Sub
    ''' <summary>
    ''' Tables take no settings from this class, skip the ObjectCount limit and the row counter, and
    ''' GeneratePage puts them straight on the page.
    ''' </summary>
    Public Sub AddTable(ByVal Table As dbTable, ByVal Title As String, ByVal Panel As dbObjectBase)
        Dim ChartInfoObj = New ChartInfo
        If TypeOf Panel Is dbSortablePanel4Col Then
            ChartInfoObj.ColSpan = 4
            Panel = Nothing
        ElseIf TypeOf Panel Is dbSortablePanel8Col Then
            ChartInfoObj.ColSpan = 8
            Panel = Nothing
        ElseIf TypeOf Panel Is dbSortablePanelFullWidth Then
            ChartInfoObj.ColSpan = 12
            Panel = Nothing
        End If
        ChartInfoObj.Chart = Table
        ChartInfoObj.Title = Title
        ChartInfoObj.Panel = Panel
        LstCharts.Add(ChartInfoObj)


    End Sub

    Public Sub AddTable(ByVal Table As dbTable, ByVal Title As String, ByVal ColSpan As Int16)
        Dim ChartInfoObj = New ChartInfo
        ChartInfoObj.Chart = Table
        ChartInfoObj.Title = Title
        ChartInfoObj.ColSpan = ColSpan

        LstCharts.Add(ChartInfoObj)
    End Sub
    ''' <summary>
    ''' Builds the automatic dashboard in a fixed order: classify the columns, optionally turn the
    ''' first date column into comparison periods, and add one stat label per measure. Then the
    ''' drill-down chart, a two-measure chart, charts for pairs of dimensions, and finally one chart
    ''' per dimension and measure. Everything goes through AddChart or AddLabel, so the row counter
    ''' and the ObjectCount limit see items in this order; with ObjectCount set, the later steps are
    ''' the ones cut.
    ''' </summary>
    Private Sub Prepare(ByVal DtTable As DataTable)
        ' DicNumericCols receives the text, date and other non-numeric columns that act as
        ' dimensions. TempNumericCols gets the measures, and TempDateCols the DateTime columns,
        ' which are also in DicNumericCols.
        Dim DicNumericCols As New Dictionary(Of String, String)
        Dim TempNumericCols As New Dictionary(Of String, String)
        Dim TempDateCols As New Dictionary(Of String, String)

        Dim Sb As New Text.StringBuilder
        Dim ChartType As Short = 1
        Dim TotalSplit As Short = 12
        Dim Manager = New dbTemplateManager(DbTemplate)

        ' The queries below name the table in FROM, so a blank name is replaced with "Data" on the
        ' caller's own table.
        If Trim(DtTable.TableName) = "" Then DtTable.TableName = "Data"

        ' Columns named SNO_, S.NO. or SNO. in any case are ignored. Types are matched exactly
        ' against Int16, Int32, Decimal and Double, so an Int64, Single or Byte column counts as a
        ' dimension, not a measure.
        For Each DCol As DataColumn In DtTable.Columns
            If (DCol.ColumnName.ToUpper <> "SNO_" AndAlso DCol.ColumnName.ToUpper <> "S.NO." AndAlso DCol.ColumnName.ToUpper <> "SNO.") OrElse DCol.ColumnName.ToUpper = "SNO" Then
                If DCol.DataType Is GetType(Int32) OrElse DCol.DataType Is GetType(Int16) OrElse DCol.DataType Is GetType(Integer) OrElse DCol.DataType Is GetType(Decimal) OrElse DCol.DataType Is GetType(Double) OrElse DCol.DataType Is GetType(Int16) Then
                    If TempNumericCols.ContainsKey(DCol.ColumnName) = False Then
                        TempNumericCols.Add(DCol.ColumnName, DCol.ColumnName)
                    End If
                Else
                    If DCol.DataType Is GetType(DateTime) Then
                        If TempDateCols.ContainsKey(DCol.ColumnName) = False Then
                            TempDateCols.Add(DCol.ColumnName, DCol.ColumnName)
                        End If
                    End If
                    If DicNumericCols.ContainsKey(DCol.ColumnName) = False Then
                        DicNumericCols.Add(DCol.ColumnName, DCol.ColumnName)
                    End If
                End If
            End If
        Next
        Dim DtReserved As DataTable = Nothing
        Dim ChartTemplateCount As Integer = 0

        '****************************************************************
        'Calculate Template for charts and labels
        '****************************************************************

        Dim VarNextColumnIndex, VarNextChartTypeIndex, VarNumericLabelCount As Integer
        ' Each label's Color is the product of ChartType and VarNextColumnIndex;
        ' VarNextChartTypeIndex is how many labels share the current container size.
        VarNextColumnIndex = 4
        VarNextChartTypeIndex = 4
        VarNumericLabelCount = TempNumericCols.Count



        ' Comparison mode needs at least one DateTime column; with none, ToList(0) throws. The
        ' first date column becomes Period and Period_Flag, is removed from the table and from the
        ' dimension list, and the date list is cleared, so no period-wise charts are attempted
        ' afterwards.
        If ComparisonChartType <> enumComparisonChartType.None Then
            AddPeriodColumn(DtTable, TempDateCols.Values.ToList(0))
            DicNumericCols.Remove(TempDateCols.Values.ToList(0))
            TempDateCols.Clear()
        End If


        ' Labels are sized by the number of measures: 1 to 4 measures give all labels Size3,
        ' Size6, Size9 or Size12. With more than 4, the first four keep the enum's default size,
        ' and after the fourth the remaining count, if it is 1 to 4, sets the size of the rest.
        ' For example, 6 measures give four default-size labels and two Size6 labels. The reset
        ' fires at most once, because ChartTemplateCount has already passed the new index.
        If Not DoNotPlotLabels Then
            If ComparisonChartType <> enumComparisonChartType.None Then
                AddComparisonLabels(DtTable, TempNumericCols)
            Else
                Dim VarLabelContainerType As dbStatsLabel.enumStatsLabelContainerType
                If VarNumericLabelCount = 1 Then
                    VarLabelContainerType = dbStatsLabel.enumStatsLabelContainerType.Size3
                    VarNextChartTypeIndex = 1
                ElseIf VarNumericLabelCount = 2 Then
                    VarLabelContainerType = dbStatsLabel.enumStatsLabelContainerType.Size6
                    VarNextChartTypeIndex = 2
                ElseIf VarNumericLabelCount = 3 Then
                    VarLabelContainerType = dbStatsLabel.enumStatsLabelContainerType.Size9
                    VarNextChartTypeIndex = 3
                ElseIf VarNumericLabelCount = 4 Then
                    VarLabelContainerType = dbStatsLabel.enumStatsLabelContainerType.Size12
                    VarNextChartTypeIndex = 4
                End If
                For Each Col In TempNumericCols
                    ' The first row of the consolidated table supplies the headline value; a
                    ' measure whose consolidation returns no rows gets no label.
                    Dim DtLab As DataTable = LogicADONET.DataTableExtensions.Consolidate(DtTable, "", Col.Value)
                    If DtLab.Rows.Count > 0 Then
                        Dim StatsLabel As New dbStatsLabel(VarLabelContainerType)
                        StatsLabel.FeatureIcon = GetTrendIcon(Col.Key)
                        If DtLab.Rows.Count > 0 Then

                            Sb = New Text.StringBuilder
                            ' The label's data source is the measure's raw column with one row per
                            ' source row, queried separately from the headline value.
                            Sb.Append("SELECT [" & Col.Value & "]")
                            Sb.AppendLine(" FROM " & DtTable.TableName)

                            Dim DtText As DataTable = ExecuteQuery(Sb.ToString, DtTable)
                            StatsLabel.DataSource = DtText
                            ' Starting from ChartType 1 and index 4, the colours run 4, 7, 10 and
                            ' so on up to 28. The index then passes 29, wraps to 1 and ChartType
                            ' rises to 2, so the colours continue 2, 8, 14.
                            StatsLabel.Color = ChartType * VarNextColumnIndex
                            If VarNextColumnIndex = 0 Then
                                VarNextColumnIndex = 4
                            Else
                                VarNextColumnIndex = VarNextColumnIndex + 3
                            End If
                            If ChartType > 9 Then ChartType = 0
                            If VarNextColumnIndex > 29 Then

                                VarNextColumnIndex = 1
                                ChartType = ChartType + 1
                            End If
                            StatsLabel.MainTitle = Me.GetFormatedDisplayText(Col.Value)

                            StatsLabel.MainValue = DtLab.Rows(0)(Col.Value)

                            ChartTemplateCount = ChartTemplateCount + 1
                            If ChartTemplateCount = VarNextChartTypeIndex Then
                                VarNumericLabelCount = VarNumericLabelCount - VarNextChartTypeIndex
                                If VarNumericLabelCount = 1 Then
                                    VarLabelContainerType = dbStatsLabel.enumStatsLabelContainerType.Size3
                                    VarNextChartTypeIndex = 1
                                ElseIf VarNumericLabelCount = 2 Then
                                    VarLabelContainerType = dbStatsLabel.enumStatsLabelContainerType.Size6
                                    VarNextChartTypeIndex = 2
                                ElseIf VarNumericLabelCount = 3 Then
                                    VarLabelContainerType = dbStatsLabel.enumStatsLabelContainerType.Size9
                                    VarNextChartTypeIndex = 3
                                ElseIf VarNumericLabelCount = 4 Then
                                    VarLabelContainerType = dbStatsLabel.enumStatsLabelContainerType.Size12
                                    VarNextChartTypeIndex = 4
                                End If

                            End If
                            AddLabel(StatsLabel)


                        End If

                    End If


                Next

            End If


        End If

        '******************************************************
        'Calculated Data For Labels
        '******************************************************

        'Prepare DataSource for Charts

        Dim GroupByCol As String = ""
        Dim SeriresByCol As String = ""

        ' In comparison mode every per-column query also groups by period. Period_Flag is dropped
        ' only now, because AddComparisonLabels above needed it to split current values from
        ' previous ones.
        If ComparisonChartType <> enumComparisonChartType.None Then

            SeriresByCol = ", period "
            If DtTable.Columns.Contains("Period_Flag") Then
                DtTable.Columns.Remove("Period_Flag")
            End If
        End If

        ' Runs before the dimension-pair loop below, which removes entries from DicNumericCols;
        ' any later, the drill-down chart would miss those dimensions.
        AddDrillDownChart(DtTable, DicNumericCols, TempNumericCols, TempDateCols)

        '****************************************
        'Create Chart Of Each Dimension By Measure
        'for example Buyers,Amount or Products,Amount
        '****************************************
        If TempNumericCols.Count > 1 AndAlso ComparisonChartType = enumComparisonChartType.None Then
            ' Charts the first dimension against the first two measures, as a bar for the first
            ' measure and a line for the second, at width 6. It needs at least one dimension,
            ' because ToList(0) throws on an empty list. For a date dimension with a grouping set,
            ' codes 1, 4 or 5 chart by month, else 2 by year, else 3 by weekday; with only 0 or 6,
            ' no chart is made.
            Dim Xcol, YText, YNumber As String
            Xcol = DicNumericCols.Values.ToList(0)
            YText = TempNumericCols.Values.ToList(0)
            YNumber = TempNumericCols.Values.ToList(1)

            Sb = New Text.StringBuilder
            Dim StrDailyGrouping As List(Of String) = Split(Me.DashboardDateGrouping, ",").ToList
            Dim DtChart As DataTable = Nothing
            If TempDateCols.ContainsKey(Xcol) AndAlso Trim(Me.DashboardDateGrouping) <> "" Then


                If StrDailyGrouping.Contains("1") OrElse StrDailyGrouping.Contains("4") OrElse StrDailyGrouping.Contains("5") Then
                    DtChart = GetMonthWiseDetails(DtTable, Xcol, "", Me.RecordsToFetch, {YText, YNumber})
                    Xcol = "Month"
                ElseIf StrDailyGrouping.Contains("2") Then
                    DtChart = GetYearWiseDetails(DtTable, Xcol, "", Me.RecordsToFetch, {YText, YNumber})
                    Xcol = "Year"
                ElseIf StrDailyGrouping.Contains("3") Then
                    DtChart = GetWeekDayNameWiseTable(DtTable, Xcol, "", Me.RecordsToFetch, {YText, YNumber})
                    Xcol = "WeekDayName"
                End If
            Else
                ' Example with Region, Amount and Qty: SELECT [Region], SUM(Amount) As Amount,
                ' SUM(Qty) As Qty FROM Data GROUP BY [Region] ORDER BY [Region].
                Sb.Append("SELECT " & GroupByCol & " [" & Xcol & "], SUM(" & YText & ") As " & YText & ", SUM(" & YNumber & ") As " & YNumber)
                Sb.AppendLine(" FROM " & DtTable.TableName)
                Sb.AppendLine(" GROUP BY [" & Xcol & "] ")
                Sb.AppendLine(" ORDER BY [" & Xcol & "] ")
                DtChart = ExecuteQuery(Sb.ToString, DtTable)
            End If


            If DtChart IsNot Nothing AndAlso DtChart.Rows.Count >= 1 Then
                Dim XyObj = New dbChart
                XyObj.xAxisFieldName = Xcol
                ' The descending sort on the first measure is set only together with a record
                ' limit, so the TOP N applied later by SetDataSource keeps the largest groups.
                If RecordsToFetch > 0 Then
                    XyObj.RecordsToFetch = RecordsToFetch
                    XyObj.Sort = YText & " Desc "
                End If
                XyObj.DataSource = DtChart
                XyObj.AddSeriesValue(YText, Me.GetFormatedDisplayText(YText), dbChart.SeriesType.Bar)
                XyObj.AddSeriesValue(YNumber, Me.GetFormatedDisplayText(YNumber), dbChart.SeriesType.Line)
                XyObj.LegendPosition = dbChart.enumLegendPosition.Right
                AddChart(XyObj, Me.GetFormatedDisplayText(Xcol) & " Wise " & Me.GetFormatedDisplayText(YText) & "/" & Me.GetFormatedDisplayText(YNumber), 6)
            End If
        End If
        Dim VarCharCollection As New List(Of dbChart)
        ' Takes dimensions two at a time from the front of DicNumericCols and charts the first
        ' measure for each pair, with the second dimension as the series. With an odd count, the
        ' last dimension stays unpaired in the dictionary. Date columns in a pair get period-wise
        ' charts instead when DashboardDateGrouping yields any.
        If DicNumericCols.Count > 1 AndAlso TempNumericCols.Count > 0 AndAlso ComparisonChartType = enumComparisonChartType.None Then

            Dim VarIsOdd As Boolean = False
            ' VarIsOdd is True when the dimension count is not a multiple of 4; then the first
            ' pair chart is full width (12) and the later ones width 6. Example: 3 dimensions give
            ' one pair at 12; 4 dimensions give two pairs at 6.
            If DicNumericCols.Count Mod 4 <> 0 Then VarIsOdd = True
            TotalSplit = 12
            Do While DicNumericCols.Count > 1

                Dim SeriesColumn, ValueColumn, MeasureColumn As String
                SeriesColumn = DicNumericCols.Values.ToList(0)
                ValueColumn = DicNumericCols.Values.ToList(1)
                DicNumericCols.Remove(SeriesColumn)
                DicNumericCols.Remove(ValueColumn)

                MeasureColumn = TempNumericCols.Values.ToList(0)

                ' If the pair's first column is a date, it is charted by period with the other
                ' column as the series. Otherwise, if the second column is a date, the pair is
                ' tried the other way round. The plain grouped query runs only when neither
                ' attempt adds a chart.
                If TempDateCols.ContainsKey(SeriesColumn) AndAlso AddPeriodWiseCharts(DtTable, SeriesColumn, ValueColumn, MeasureColumn, Me.RecordsToFetch) = True Then
                Else
                    If Not TempDateCols.ContainsKey(SeriesColumn) AndAlso TempDateCols.ContainsKey(ValueColumn) AndAlso AddPeriodWiseCharts(DtTable, ValueColumn, SeriesColumn, MeasureColumn, Me.RecordsToFetch) = True Then
                    Else
                        Sb = New Text.StringBuilder
                        Sb.Append("SELECT " & GroupByCol & " [" & SeriesColumn & "],[" & ValueColumn & "], SUM(" & MeasureColumn & ") As " & MeasureColumn)
                        Sb.AppendLine(" FROM " & DtTable.TableName)
                        Sb.AppendLine(" GROUP BY [" & SeriesColumn & "],[" & ValueColumn & "] ")
                        Sb.AppendLine(" ORDER BY [" & SeriesColumn & "],[" & ValueColumn & "] ")

                        Dim DtChart As DataTable = ExecuteQuery(Sb.ToString, DtTable)
                        If DtChart.Rows.Count >= 1 Then
                            Dim ChartObj = New dbChart
                            If Me.RecordsToFetch > 0 Then
                                ChartObj.RecordsToFetch = Me.RecordsToFetch
                                ' The sort keeps the rows of each first-column value together and
                                ' orders them by the measure, descending, before TOP N is applied.
                                ChartObj.Sort = SeriesColumn & ", " & MeasureColumn & " Desc "
                            End If
                            ChartObj.xAxisFieldName = SeriesColumn
                            ChartObj.yAxisFieldName = MeasureColumn
                            ChartObj.LegendPosition = dbChart.enumLegendPosition.Right
                            ChartObj.AddSeries(ValueColumn, ValueColumn, dbChart.SeriesType.Bar)
                            If VarIsOdd OrElse VarCharCollection.Count >= 6 Then
                                AddChart(ChartObj, GetFormatedDisplayText((If(Me.RecordsToFetch > 0, "Top " & Me.RecordsToFetch & " ", "") & SeriesColumn & " + " & ValueColumn)), 12)
                                VarIsOdd = False
                            Else
                                AddChart(ChartObj, GetFormatedDisplayText((If(Me.RecordsToFetch > 0, "Top " & Me.RecordsToFetch & " ", "") & SeriesColumn & " + " & ValueColumn)), 6)
                            End If
                        End If
                    End If
                End If

            Loop

        End If

        '****************************************
        'Create Charts For Each Numeric Column
        '****************************************
        ChartType = 1
        ' For every non-measure column (dates included, Period skipped in comparison mode) and
        ' every measure, builds one chart chosen by the number of grouped rows. Under 15 rows it
        ' rotates through donut, column, bar, pie, column, line and area; 15 to 19 rows give a
        ' flat chart. Twenty or more give a grid when PlotTables is set, else a column, line or
        ' area chart. A dimension with a single group is skipped.
        For i As Integer = 0 To DtTable.Columns.Count - 1
            If ComparisonChartType <> enumComparisonChartType.None AndAlso DtTable.Columns(i).ColumnName = "Period" Then Continue For
            Dim Col As DataColumn = DtTable.Columns(i)
            If TempNumericCols.ContainsKey(Col.ColumnName) Then Continue For
            If Col.ColumnName.ToUpper <> "SNO_" AndAlso Col.ColumnName.ToUpper <> "S.NO." AndAlso Col.ColumnName.ToUpper <> "SNO." OrElse Col.ColumnName.ToUpper = "SNO" Then
                For Each TextCol In TempNumericCols
                    ' Date columns are charted by period when the grouping produces any chart.
                    ' There is no series column here, so each grouping code adds its plain
                    ' variant.
                    If TempDateCols.ContainsKey(Col.ColumnName) AndAlso Me.AddPeriodWiseCharts(DtTable, Col.ColumnName, "", TextCol.Value, Me.RecordsToFetch) = True Then
                    Else
                        Sb = New Text.StringBuilder
                        ' Example for Region and Amount outside comparison mode: SELECT [Region],
                        ' SUM(Amount) As Amount FROM Data GROUP BY [Region] ORDER BY [Region]. In
                        ' comparison mode, ", period " is added to both the select list and GROUP
                        ' BY.
                        Sb.Append("SELECT " & GroupByCol & " [" & Col.ColumnName & "]" & SeriresByCol & ", SUM(" & TextCol.Value & ") As " & TextCol.Value)
                        Sb.AppendLine(" FROM " & DtTable.TableName)
                        Sb.AppendLine(" GROUP BY [" & Col.ColumnName & "] " & SeriresByCol)

                        Sb.AppendLine(" ORDER BY [" & Col.ColumnName & "] ")

                        Dim Dt As DataTable = ExecuteQuery(Sb.ToString, DtTable)


                        ' Continue For moves on to the next measure of the same column, not to the
                        ' next column.
                        If Dt.Rows.Count = 1 Then
                            'No need to create chart or label
                            Continue For
                        End If
                        If Dt.Rows.Count > 0 Then
                            ' In template mode every chart of this pass returns here, before the
                            ' row-count rules, so the built-in rotation below is not used.
                            ' ChartObj is late-bound as Object, so RecordsToFetch and Sort are set
                            ' by name at run time.
                            If UseChartTypesFromTemplate Then
                                Dim ChartObj As Object = Manager.GetChartObjectAdv(Dt)
                                ChartObj.DataSource = Dt
                                If RecordsToFetch > 0 Then
                                    ChartObj.RecordsToFetch = RecordsToFetch
                                    ChartObj.Sort = TextCol.Value & " Desc "
                                End If

                                AddChart(ChartObj, If(RecordsToFetch > 0, "Top " & Me.RecordsToFetch & " ", "") & GetFormatedDisplayText(Col.ColumnName & " Wise " & TextCol.Value), Manager.NextContainer)
                                ChartType = 2 'Index of Column Chart
                                TotalSplit = TotalSplit - 4
                                If TotalSplit < 4 Then TotalSplit = 12
                                Continue For
                            End If
                            ' ChartType carries over across columns and measures: starting from 1,
                            ' the sequence is donut, column, bar, pie, column, line, area, then
                            ' donut again. Example: three dimensions with one measure and 5, 8 and
                            ' 12 groups give a donut, a column and a bar chart. The 20-row branch
                            ' shares the same counter.
                            If Dt.Rows.Count < 15 Then              'If Donut Chart is required
                                If ChartType = 1 Then  'Donut Chart
                                    Dim ChartObj As New dbChart
                                    ChartObj.ChartType = dbChart.dbChartType.Doughnut
                                    ChartObj.PlotAsDonought = True
                                    ChartObj.ShowLabel = True
                                    ChartObj.ShowLabelsAsPercent = True
                                    ChartObj.DataSource = Dt
                                    If RecordsToFetch > 0 Then
                                        ChartObj.RecordsToFetch = RecordsToFetch
                                        ChartObj.Sort = TextCol.Value & " Desc "
                                    End If
                                    AddChart(ChartObj, If(RecordsToFetch > 0, "Top " & Me.RecordsToFetch & " ", "") & GetFormatedDisplayText(Col.ColumnName & " Wise " & TextCol.Value), Manager.NextContainer)

                                    ChartType = 2 'Index of Column Chart
                                    TotalSplit = TotalSplit - 4
                                    If TotalSplit < 4 Then TotalSplit = 12
                                    Continue For
                                ElseIf ChartType = 2 OrElse ChartType = 6 OrElse ChartType = 7 Then 'Column Chart
                                    Dim ChartObj As New dbChart
                                    If ChartType = 2 Then
                                        ChartObj.ChartType = dbChart.dbChartType.Column
                                        ChartType = 3
                                    ElseIf ChartType = 6 Then
                                        ChartObj.ChartType = dbChart.dbChartType.Line
                                        ChartType = 7
                                    ElseIf ChartType = 7 Then
                                        ChartObj.ChartType = dbChart.dbChartType.Area
                                        ChartType = 1
                                    End If

                                    ChartObj.DataSource = Dt
                                    If RecordsToFetch > 0 Then
                                        ChartObj.RecordsToFetch = RecordsToFetch
                                        ChartObj.Sort = TextCol.Value & " Desc "
                                    End If
                                    AddChart(ChartObj, If(RecordsToFetch > 0, "Top " & Me.RecordsToFetch & " ", "") & GetFormatedDisplayText(Col.ColumnName & " Wise " & TextCol.Value), Manager.NextContainer)
                                ElseIf ChartType = 3 Then 'Bar Chart
                                    Dim ChartObj As New dbChart
                                    ChartObj.ChartType = dbChart.dbChartType.Bar
                                    ChartObj.PlotAsDonought = False
                                    ChartObj.ShowLabel = True
                                    ChartObj.LegendPosition = dbChart.enumLegendPosition.Auto
                                    ChartObj.ShowLabelsAsPercent = True
                                    ChartObj.DataSource = Dt
                                    If RecordsToFetch > 0 Then
                                        ChartObj.RecordsToFetch = RecordsToFetch
                                        ChartObj.Sort = TextCol.Value & " Desc "
                                    End If

                                    AddChart(ChartObj, If(RecordsToFetch > 0, "Top " & Me.RecordsToFetch & " ", "") & GetFormatedDisplayText(Col.ColumnName & " Wise " & TextCol.Value), Manager.NextContainer)
                                    ChartType = 4 'Index of Pie Chart
                                    TotalSplit = TotalSplit - 4
                                    If TotalSplit < 4 Then TotalSplit = 12
                                    Continue For

                                ElseIf ChartType = 4 Then 'Pie Chart
                                    Dim ChartObj As New dbChart
                                    ChartObj.ChartType = dbChart.dbChartType.Pie
                                    ChartObj.ShowLabel = True
                                    ChartObj.ShowLabelsAsPercent = True
                                    ChartObj.LegendPosition = dbChart.enumLegendPosition.Auto

                                    ChartObj.DataSource = Dt
                                    If RecordsToFetch > 0 Then
                                        ChartObj.RecordsToFetch = RecordsToFetch
                                        ChartObj.Sort = TextCol.Value & " Desc "
                                    End If

                                    AddChart(ChartObj, If(RecordsToFetch > 0, "Top " & Me.RecordsToFetch & " ", "") & GetFormatedDisplayText(Col.ColumnName & " Wise " & TextCol.Value), Manager.NextContainer)
                                    ChartType = 5 'Index of Donout Chart
                                    TotalSplit = TotalSplit - 4
                                    If TotalSplit < 4 Then TotalSplit = 12
                                    Continue For

                                ElseIf ChartType = 5 Then
                                    Dim ChartObj As New dbChart
                                    ChartObj.ChartType = dbChart.dbChartType.Column
                                    ChartObj.ShowLabel = True
                                    ChartObj.ShowLabelsAsPercent = True
                                    ChartObj.LegendPosition = dbChart.enumLegendPosition.Auto

                                    ChartObj.DataSource = Dt
                                    If RecordsToFetch > 0 Then
                                        ChartObj.RecordsToFetch = RecordsToFetch
                                        ChartObj.Sort = TextCol.Value & " Desc "
                                    End If
                                    AddChart(ChartObj, If(RecordsToFetch > 0, "Top " & Me.RecordsToFetch & " ", "") & GetFormatedDisplayText(Col.ColumnName & " Wise " & TextCol.Value), Manager.NextContainer)

                                    ChartType = 6 'Index of Line Chart
                                    TotalSplit = TotalSplit - 4
                                    If TotalSplit < 4 Then TotalSplit = 12
                                    Continue For

                                End If

                            ElseIf Dt.Rows.Count < 20 Then 'Flat Chart
                                Dim ChartObj As New dbChart
                                ChartObj.ChartType = dbChart.dbChartType.Flat
                                ChartObj.LegendPosition = dbChart.enumLegendPosition.Auto
                                ChartObj.DataSource = Dt
                                If RecordsToFetch > 0 Then
                                    ChartObj.RecordsToFetch = RecordsToFetch
                                    ChartObj.Sort = TextCol.Value & " Desc "
                                End If
                                AddChart(ChartObj, If(RecordsToFetch > 0, "Top " & Me.RecordsToFetch & " ", "") & GetFormatedDisplayText(Col.ColumnName & " Wise " & TextCol.Value), Manager.NextContainer)
                            Else

                                ' At 20 groups or more, a grid always takes width 12, and a chart
                                ' takes width 6 when a record limit is set; only charts without a
                                ' limit get their width from the template manager.
                                If (Me.PlotTables) Then
                                    'Add Table Above 20
                                    Dim TableObject As New dbChart
                                    TableObject.ChartType = dbChartBase.dbChartType.Grid
                                    TableObject.DataSource = Dt

                                    AddChart(TableObject, If(RecordsToFetch > 0, "Top " & Me.RecordsToFetch & " ", "") & GetFormatedDisplayText(Col.ColumnName & " Wise " & TextCol.Value), 12)

                                Else


                                    Dim ChartObj As New dbChart
                                    ' Counter values 1 to 5 draw a column and jump to 6, so the
                                    ' next large result is a line and the one after it an area,
                                    ' which resets the counter to 1.
                                    If ChartType = 6 Then 'Line Chart
                                        ChartObj.ChartType = dbChart.dbChartType.Line
                                        ChartType = 7
                                    ElseIf ChartType = 7 Then
                                        ChartObj.ChartType = dbChart.dbChartType.Area
                                        ChartType = 1
                                    Else
                                        ChartObj.ChartType = dbChart.dbChartType.Column
                                        ChartType = 6
                                    End If

                                    ChartObj.DataSource = Dt
                                    If RecordsToFetch > 0 Then
                                        ChartObj.RecordsToFetch = RecordsToFetch
                                        ChartObj.Sort = TextCol.Value & " Desc "
                                        AddChart(ChartObj, If(RecordsToFetch > 0, "Top " & Me.RecordsToFetch & " ", "") & GetFormatedDisplayText(Col.ColumnName & " Wise " & TextCol.Value), 6)
                                    Else
                                        AddChart(ChartObj, If(RecordsToFetch > 0, "Top " & Me.RecordsToFetch & " ", "") & GetFormatedDisplayText(Col.ColumnName & " Wise " & TextCol.Value), Manager.NextContainer)
                                    End If
                                End If

                            End If
                        End If

                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds one chart for each recognised grouping code on the date column ColName and returns True
    ''' if at least one was added, so the caller skips its plain grouped chart. Codes are handled
    ''' independently, so "1,2" yields both a month chart and a year chart. A non-blank SeriesCol
    ''' becomes a bar series and clears the record limit for codes 1, 2 and 6. The parameter is
    ''' reassigned in place, so once cleared the limit stays 0 for the later codes as well.
    ''' </summary>
    Private Function AddPeriodWiseCharts(ByVal Dt As DataTable, ByVal ColName As String, ByVal SeriesCol As String, ByVal MeasureCol As String, ByVal RecordsToFetch As Integer) As Boolean
        If Trim(Me.DashboardDateGrouping) = "" Then Return False
        Dim StrDailyGrouping As New List(Of String)
        StrDailyGrouping = Split(Me.DashboardDateGrouping, ",").ToList
        Dim VarAdded As Boolean = False
        Dim DtDate As DataTable
        Dim ChartObj As New dbChart
        If StrDailyGrouping.Contains("1") Then
            If Trim(SeriesCol) <> "" Then RecordsToFetch = 0
            DtDate = GetMonthWiseDetails(Dt, ColName, SeriesCol, RecordsToFetch, {MeasureCol})
            ' A helper that fails returns Nothing, and then that code adds no chart and does not
            ' count toward the result.
            If DtDate IsNot Nothing Then

                If Trim(SeriesCol) <> "" Then
                    ChartObj.xAxisFieldName = "Month"
                    ChartObj.yAxisFieldName = MeasureCol
                    ChartObj.LegendPosition = dbChartBase.enumLegendPosition.Right
                    ChartObj.DataSource = DtDate
                    ChartObj.AddSeries(SeriesCol, SeriesCol, dbChart.SeriesType.Bar)
                    Dim ChartTitle = ""

                    ChartTitle = "Month + " & SeriesCol & " Wise " & GetFormatedDisplayText(MeasureCol)
                    If RecordsToFetch > 0 Then ChartTitle = "Top " & RecordsToFetch & " Months (" & GetFormatedDisplayText(MeasureCol) & " wise) "
                    AddChart(ChartObj, ChartTitle, 6)
                Else
                    ' Without a series column the month chart is an area chart over the grouped
                    ' months, and with a record limit its title switches to "Top N Months (measure
                    ' wise)".
                    ChartObj.ChartType = dbChart.dbChartType.Area
                    ChartObj.PlotAsDonought = True
                    ChartObj.ShowLabel = True
                    ChartObj.ShowLabelsAsPercent = True
                    ChartObj.DataSource = DtDate
                    Dim VarTitle = ""
                    VarTitle = "Month Wise " & GetFormatedDisplayText(MeasureCol)
                    If RecordsToFetch > 0 Then VarTitle = "Top " & RecordsToFetch & " Months (" & GetFormatedDisplayText(MeasureCol) & " wise) "
                    AddChart(ChartObj, VarTitle, 6)
                End If
                VarAdded = True

            End If

        End If
        If StrDailyGrouping.Contains("2") Then
            ChartObj = New dbChart
            If Trim(SeriesCol) <> "" Then RecordsToFetch = 0
            DtDate = GetYearWiseDetails(Dt, ColName, SeriesCol, RecordsToFetch, {MeasureCol})
            If DtDate IsNot Nothing Then

                If Trim(SeriesCol) <> "" Then
                    ChartObj.xAxisFieldName = "Year"
                    ChartObj.yAxisFieldName = MeasureCol
                    ChartObj.LegendPosition = dbChart.enumLegendPosition.Right
                    ChartObj.DataSource = DtDate
                    ChartObj.AddSeries(SeriesCol, SeriesCol, dbChart.SeriesType.Bar)

                    AddChart(ChartObj, "Year + " & SeriesCol & " Wise " & GetFormatedDisplayText(MeasureCol), 6)
                Else
                    ' Without a series column the years are drawn as a column chart, one column
                    ' per year with the summed measure.
                    ChartObj.ChartType = dbChart.dbChartType.Column

                    ChartObj.PlotAsDonought = True
                    ChartObj.ShowLabel = True
                    ChartObj.ShowLabelsAsPercent = True
                    ChartObj.DataSource = DtDate
                    AddChart(ChartObj, "Year Wise " & GetFormatedDisplayText(MeasureCol), 6)
                End If



                VarAdded = True
            End If
        End If
        If StrDailyGrouping.Contains("3") Then
            ChartObj = New dbChart

            ' The weekday chart plots no series, but SeriesCol is still passed to the query, so
            ' the grouped table has one row per weekday and series value.
            DtDate = GetWeekDayNameWiseTable(Dt, ColName, SeriesCol, RecordsToFetch, {MeasureCol})
            If DtDate IsNot Nothing Then
                ChartObj = New dbChart
                ChartObj.ChartType = dbChart.dbChartType.Doughnut
                ChartObj.PlotAsDonought = True
                ChartObj.ShowLabel = True
                ChartObj.ShowLabelsAsPercent = True
                ChartObj.DataSource = DtDate
                AddChart(ChartObj, "Weekday Wise " & GetFormatedDisplayText(MeasureCol), 6)
                VarAdded = True
            End If

        End If
        ' Code 4 compares months across years: x is the month name and each year is a series. When
        ' code 6 is also set, the years are financial years and the months run from April to
        ' March.
        If StrDailyGrouping.Contains("4") Then
            DtDate = GetMonthComparionDetails(Dt, ColName, SeriesCol, RecordsToFetch, StrDailyGrouping.Contains("6"), {MeasureCol})
            ChartObj = New dbChart
            If DtDate IsNot Nothing Then
                ChartObj.xAxisFieldName = "Month"
                ChartObj.yAxisFieldName = MeasureCol
                ChartObj.LegendPosition = dbChart.enumLegendPosition.Right
                ChartObj.DataSource = DtDate
                ChartObj.AddSeries("Year", "Year", dbChart.SeriesType.Bar)
                AddChart(ChartObj, Me.GetFormatedDisplayText(MeasureCol) & " Comparison Month/Year Wise", 6)
                VarAdded = True
            End If

        End If
        ' Code 5 compares weekdays across months, with each month as a series, always at full
        ' width.
        If StrDailyGrouping.Contains("5") Then
            ChartObj = New dbChart
            DtDate = GetWeekDayNameComparisonTable(Dt, ColName, SeriesCol, RecordsToFetch, {MeasureCol})
            If DtDate IsNot Nothing Then
                ChartObj.ChartType = dbChart.dbChartType.Column
                ChartObj.xAxisFieldName = "WeekDayName"
                ChartObj.yAxisFieldName = MeasureCol
                ChartObj.LegendPosition = dbChart.enumLegendPosition.Right
                ChartObj.DataSource = DtDate
                ChartObj.AddSeries("Month", "Month", dbChart.SeriesType.Bar)
                ChartObj.LabelRotation = -1
                AddChart(ChartObj, Me.GetFormatedDisplayText(MeasureCol) & " Comparison Weekday/Month Wise", 12)
                VarAdded = True
            End If
        End If

        ' Code 6 follows code 2, but with April-start financial years labelled as two calendar
        ' years joined by a hyphen.
        If StrDailyGrouping.Contains("6") Then
            ChartObj = New dbChart
            If Trim(SeriesCol) <> "" Then RecordsToFetch = 0
            DtDate = GetFinancialYearWiseDetails(Dt, ColName, SeriesCol, RecordsToFetch, {MeasureCol})
            If DtDate IsNot Nothing Then

                If Trim(SeriesCol) <> "" Then
                    ChartObj.xAxisFieldName = "Year"
                    ChartObj.yAxisFieldName = MeasureCol
                    ChartObj.LegendPosition = dbChart.enumLegendPosition.Right
                    ChartObj.DataSource = DtDate
                    ChartObj.AddSeries(SeriesCol, SeriesCol, dbChart.SeriesType.Bar)

                    AddChart(ChartObj, "Year + " & SeriesCol & " Wise " & GetFormatedDisplayText(MeasureCol), 6)
                Else
                    ChartObj.ChartType = dbChart.dbChartType.Column
                    ChartObj.PlotAsDonought = True
                    ChartObj.ShowLabel = True
                    ChartObj.ShowLabelsAsPercent = True
                    ChartObj.DataSource = DtDate
                    AddChart(ChartObj, "Year Wise " & GetFormatedDisplayText(MeasureCol), 6)
                End If

                VarAdded = True
            End If
        End If

        Return VarAdded
    End Function
    Private Sub UpdateStatus(ByVal Status As String)
        RaiseEvent Status(Status)
    End Sub
    ''' <summary>
    ''' Generates the page without the pivot-table view.
    ''' </summary>
    Public Function GeneratePage(ByVal DtTable As DataTable) As dbPage
        Return GeneratePage(DtTable, False)
    End Function
    ''' <summary>
    ''' Works in three phases: an optional pivot table over all the data, then the automatic
    ''' analysis when no items were added beforehand, then rendering of every LstCharts item in
    ''' order. DtTable may be Nothing only if items were already added; pivot mode reads its columns
    ''' directly.
    ''' </summary>
    Public Function GeneratePage(ByVal DtTable As DataTable, ByVal PivotTable As Boolean) As dbPage
        UpdateStatus("Preparing to generate dashboard...")
        Dim Page As New dbPage

        If DtTable IsNot Nothing AndAlso Trim(DtTable.TableName) = "" Then DtTable.TableName = "Data"
        If Trim(VarTitle) = "" Then
            Page.Header = "Dashboard"
        Else
            Page.Header = VarTitle
            Page.HeaderDesc = VarSubTitle
        End If
        Dim DateCol As String = ""
        If PivotTable Then
            Dim LastDiv As dbContainer
            UpdateStatus("Generating Pivot Table...")
            Dim PivotGrid As New SyncfusionPivotTable


            ' Finds the first DateTime column, ignoring row-number columns; numeric columns are
            ' passed over, and the loop stops at the first date.
            For Each Col As DataColumn In DtTable.Columns
                If (Col.ColumnName.ToUpper <> "SNO_" AndAlso Col.ColumnName.ToUpper <> "S.NO." AndAlso Col.ColumnName.ToUpper <> "SNO.") OrElse Col.ColumnName.ToUpper = "SNO" Then
                    If Col.DataType Is GetType(Int32) OrElse Col.DataType Is GetType(Int16) OrElse Col.DataType Is GetType(Integer) OrElse Col.DataType Is GetType(Decimal) OrElse Col.DataType Is GetType(Double) OrElse Col.DataType Is GetType(Int16) Then

                    ElseIf Col.DataType Is GetType(Date) Then
                        DateCol = Col.ColumnName
                        Exit For
                    End If
                End If
            Next

            ' When the pivot control is not to group dates itself and a grouping is set,
            ' GroupByDates runs in pivot mode and changes DtTable in place. The date column is
            ' replaced by the requested Year, Month, WeekDayName or Date columns, so the caller's
            ' table comes back altered.
            If GroupByDateInPivotTable = False AndAlso DashboardDateGrouping <> "" AndAlso Trim(DateCol) <> "" Then
                Dim DtGrouped As DataTable = GroupByDates(DtTable, DateCol, True)
                PivotGrid.DataSource = DtGrouped
            Else
                PivotGrid.DataSource = DtTable
            End If
            LastDiv = New dbContainer("Pivot Table")

            LastDiv.Add(PivotGrid)
            ' Because this puts an item in LstCharts, the automatic analysis below never runs in
            ' pivot mode.
            AddPivotTable(PivotGrid, "Pivot Table", 12)
            Page.IsPivotTable = True
        End If
        UpdateStatus("Preparing to generate dashboard...")
        ' The automatic analysis runs only on an empty list, so items added by the caller replace
        ' it entirely, and a second call on the same instance does not analyse again.
        If LstCharts.Count = 0 AndAlso DtTable IsNot Nothing Then
            UpdateStatus("Preparing Datasource...")
            For Each Col As DataColumn In DtTable.Columns

                If (Col.ColumnName.ToUpper <> "SNO_" AndAlso Col.ColumnName.ToUpper <> "S.NO." AndAlso Col.ColumnName.ToUpper <> "SNO.") OrElse Col.ColumnName.ToUpper = "SNO" Then
                    If Col.DataType Is GetType(Int32) OrElse Col.DataType Is GetType(Int16) OrElse Col.DataType Is GetType(Integer) OrElse Col.DataType Is GetType(Decimal) OrElse Col.DataType Is GetType(Double) OrElse Col.DataType Is GetType(Int16) Then

                    ElseIf Col.DataType Is GetType(Date) Then
                        DateCol = Col.ColumnName
                        Exit For
                    End If
                End If
            Next
            Me.Prepare(DtTable)
        End If



        UpdateStatus("Creating Dashboard...")
        ' A fresh template manager hands out panels for this page in item order.
        Dim Manager As New dbTemplateManager(DbTemplate)
        Dim ChartIndex As Integer = 1
        For Each Chart In LstCharts
            ' Each item is handled on its own: any exception while adding it is swallowed, the
            ' item is left off the page and the loop moves on, with the progress count still
            ' advancing.
            Try
                UpdateStatus("Adding charts..." & ChartIndex & " Of " & LstCharts.Count)
                ' Labels, tables and pivot tables go straight onto the page, with no panel and no
                ' title container.
                If TypeOf Chart.Chart Is dbStatsLabel Then
                    Page.Add(Chart.Chart)

                ElseIf TypeOf Chart.Chart Is dbTable Then
                    Page.Add(Chart.Chart)

                ElseIf TypeOf Chart.Chart Is SyncfusionPivotTable Then
                    Page.Add(Chart.Chart)

                Else
                    If Not TypeOf Chart.Chart Is SyncfusionPivotChart Then
                        ' A chart without data is given the whole table, and SetDataSource picks
                        ' its axes and builds the aggregation. A chart that has data is re-queried
                        ' only when it carries a record limit, which is where TOP N takes effect.
                        If Chart.Chart.DataSource Is Nothing Then
                            If DtTable IsNot Nothing Then SetDataSource(Chart.Chart, DtTable, False)
                        Else
                            SetDataSource(Chart.Chart, Chart.Chart.DataSource, True)
                        End If
                        If Chart.Chart.DataSource.Rows.Count > 15 AndAlso Chart.Chart.LabelRotation = 0 Then
                        End If
                    End If

                    Dim ContainerObj As dbContainer = Nothing
                    ' With a blank title the chart sits directly in the panel; otherwise it is
                    ' wrapped in a container headed by the title.
                    If Trim(Chart.Title) <> "" Then
                        ContainerObj = New dbContainer(Chart.Title)

                    End If
                    Dim PanelObj = Chart.Panel
                    ' A kept panel is used as it is. Otherwise the width selects a template panel,
                    ' and 4 columns is also used for any width not listed, such as 0 or a
                    ' remainder of 10 from a partly used row.
                    If PanelObj Is Nothing Then
                        Select Case Chart.ColSpan
                            Case 4
                                PanelObj = Manager.NextContainer(dbTemplateManager.dbPanelType.Panel4Cols)
                            Case 6
                                PanelObj = Manager.NextContainer(dbTemplateManager.dbPanelType.Panel6Cols)
                            Case 8
                                PanelObj = Manager.NextContainer(dbTemplateManager.dbPanelType.Panel8Cols)
                            Case 12
                                PanelObj = Manager.NextContainer(dbTemplateManager.dbPanelType.PanelFullWidth)
                            Case Else
                                PanelObj = Manager.NextContainer(dbTemplateManager.dbPanelType.Panel4Cols)
                        End Select
                    End If
                    ' If the template manager returns no panel, the item is left off the page.
                    If PanelObj IsNot Nothing Then
                        If ContainerObj Is Nothing Then
                            PanelObj.Add(Chart.Chart)
                            Page.Add(PanelObj)
                        Else
                            ContainerObj.Add(Chart.Chart)
                            PanelObj.Add(ContainerObj)
                            Page.Add(PanelObj)
                        End If

                    End If
                End If
            Catch ex As Exception

            End Try

            ChartIndex = ChartIndex + 1
        Next

        Return Page
    End Function
    ''' <summary>
    ''' Hands out widths from a 12-column row. VarNextContainer holds what is left of the current
    ''' row. A request narrower than the remainder is granted and subtracted. The exception is when
    ''' it would leave 1 to 3 columns: then the whole remainder is returned and a new row starts. A
    ''' request as wide as or wider than the remainder gets the remainder, and the row resets to 12.
    ''' Examples: 4, 4, 4 returns 4, 4, 4 and closes the row; 6, 6 returns 6, 6; 4 then 6 returns 4
    ''' and 8, closing the row; with 8 left, a request of 2 gets 2.
    ''' </summary>
    Private Function NextContainer(ByVal ColSpan As Short) As Short
        If ColSpan < VarNextContainer Then
            If (VarNextContainer - ColSpan) < 4 AndAlso (VarNextContainer - ColSpan) > 0 Then
                Dim VarReturn = VarNextContainer
                VarNextContainer = 12
                Return VarReturn
            Else
                VarNextContainer = VarNextContainer - ColSpan
                Return ColSpan
            End If

        Else

            Dim VarReturn = VarNextContainer
            VarNextContainer = 12
            Return VarReturn
        End If

    End Function
    ''' <summary>
    ''' Fills or reshapes a chart's data with an aggregation query over DtTable, grouped by the x
    ''' field. With SetSeriesTypeOnly True (a chart that already had data), the query is skipped
    ''' unless a record limit is set.
    ''' </summary>
    Private Sub SetDataSource(ByVal Chart As dbChart, ByVal DtTable As DataTable, ByVal SetSeriesTypeOnly As Boolean)
        ' The queries name the table in FROM, so a blank name becomes "dtMain"; this changes the
        ' table passed in, which may be the chart's own data source.
        If DtTable.TableName = "" Then DtTable.TableName = "dtMain"
        Dim Sb As New Text.StringBuilder
        Dim DicNumericColumns As New Dictionary(Of String, String)
        Dim DicStringColumns As New Dictionary(Of String, String)
        ' Axes are picked automatically only when the chart has no series and no axis names.
        ' DicNumericColumns collects the numeric columns and DicStringColumns the other columns. x
        ' becomes the first non-numeric column and y the first numeric column. If there is more
        ' than one non-numeric column together with at least one numeric column, the second
        ' non-numeric column is added as a bar series.
        If Chart.SeriesDef.Count = 0 AndAlso Trim(Chart.xAxisFieldName) = "" AndAlso Trim(Chart.yAxisFieldName) = "" Then
            For Each Col As DataColumn In DtTable.Columns
                If (Col.ColumnName.ToUpper <> "SNO_" AndAlso Col.ColumnName.ToUpper <> "S.NO." AndAlso Col.ColumnName.ToUpper <> "SNO.") OrElse Col.ColumnName.ToUpper = "SNO" Then
                    If Col.DataType Is GetType(Int32) OrElse Col.DataType Is GetType(Int16) OrElse Col.DataType Is GetType(Integer) OrElse Col.DataType Is GetType(Decimal) OrElse Col.DataType Is GetType(Double) OrElse Col.DataType Is GetType(Int16) Then

                        If DicNumericColumns.ContainsKey(Col.ColumnName) = False Then
                            DicNumericColumns.Add(Col.ColumnName, Col.ColumnName)
                        End If


                    Else
                        If DicStringColumns.ContainsKey(Col.ColumnName) = False Then
                            DicStringColumns.Add(Col.ColumnName, Col.ColumnName)
                        End If
                    End If
                End If

            Next
            ' Without any numeric column, or with one numeric column and nothing else, no axis is
            ' assigned here.
            If DicNumericColumns.Count = 1 AndAlso DicStringColumns.Count = 1 Then
                Chart.xAxisFieldName = DicStringColumns.Values(0)
                Chart.yAxisFieldName = DicNumericColumns.Values(0)
            ElseIf DicNumericColumns.Count = 1 AndAlso DicStringColumns.Count > 1 Then
                Chart.xAxisFieldName = DicStringColumns.Values(0)
                Chart.yAxisFieldName = DicNumericColumns.Values(0)
                Chart.AddSeries(DicStringColumns.Values(1), dbChart.SeriesType.Bar)
            ElseIf DicNumericColumns.Count > 1 Then
                Chart.xAxisFieldName = DicStringColumns.Values(0)
                Chart.yAxisFieldName = DicNumericColumns.Values(0)
                If DicStringColumns.Count > 1 Then Chart.AddSeries(DicStringColumns.Values(1), dbChart.SeriesType.Bar)
            End If

        End If
        Dim TopClause As String = ""
        ' The query runs for charts that had no data, or for any chart with a record limit; TOP N
        ' then keeps the first N rows of the chosen order.
        If SetSeriesTypeOnly = False OrElse Chart.RecordsToFetch > 0 Then
            If Chart.RecordsToFetch > 0 Then TopClause = " Top " & Chart.RecordsToFetch
            If Chart.SeriesDef.Count > 0 Then
                ' Value series: each series field is summed in its own column beside x, next to an
                ' empty yAxis column. Example with x Month and series Sales and Cost: SELECT
                ' [Month] As [Month], '' As yAxis, SUM(Sales) As [Sales], SUM(Cost) As [Cost] …
                ' GROUP BY [Month].
                If Chart.IsValueSeries Then
                    If Chart.RecordsToFetch > 0 Then TopClause = " Top " & Chart.RecordsToFetch
                    Sb.Append("SELECT " & TopClause & " [" & Chart.xAxisFieldName & "] As [" & Chart.xAxisFieldName & "], '' As yAxis ")

                    For seriesIndex = 0 To Chart.SeriesDef.Count - 1

                        Sb.AppendLine(", SUM(" & Chart.SeriesDef(seriesIndex).FieldName & ") As [" & Chart.SeriesDef(seriesIndex).FieldName & "] ")

                    Next
                    Sb.AppendLine(" FROM " & DtTable.TableName)
                    Sb.AppendLine(" GROUP BY [" & Chart.xAxisFieldName & "] ")
                    If Trim(Chart.Sort) <> "" Then
                        Sb.AppendLine(" ORDER BY " & Chart.Sort)
                    Else
                        Sb.AppendLine(" ORDER BY [" & Chart.xAxisFieldName & "] ")
                    End If

                    Chart.DataSource = ExecuteQuery(Sb.ToString, DtTable)
                Else
                    ' Otherwise the first series names a column to split by: rows are grouped by x
                    ' and that column and y is summed, giving one row per x and series value. Any
                    ' further series are not used in the query.
                    Sb.Append("SELECT " & TopClause & " [" & Chart.xAxisFieldName & "] As " & Chart.xAxisFieldName)
                    Sb.AppendLine(", " & Chart.SeriesDef(0).FieldName & " As " & Chart.SeriesDef(0).FieldName)
                    Sb.AppendLine(", SUM(" & Chart.yAxisFieldName & ") As " & Chart.yAxisFieldName)
                    Sb.AppendLine(" FROM " & DtTable.TableName)
                    Sb.AppendLine(" GROUP BY [" & Chart.xAxisFieldName & "] ")
                    Sb.AppendLine(",  [" & Chart.SeriesDef(0).FieldName & "]  ")
                    If Trim(Chart.Sort) <> "" Then
                        Sb.AppendLine(" ORDER BY " & Chart.Sort)
                    Else
                        Sb.AppendLine(" ORDER BY [" & Chart.xAxisFieldName & "] ")
                    End If
                    Chart.DataSource = ExecuteQuery(Sb.ToString, DtTable)
                End If


            Else
                ' No series: one summed y per x. Example with RecordsToFetch 5 and Sort "Amount
                ' Desc ": SELECT Top 5 [Region] As Region, SUM(Amount) As Amount FROM Data GROUP
                ' BY [Region] ORDER BY Amount Desc.
                Sb.Append("SELECT " & TopClause & " [" & Chart.xAxisFieldName & "] As " & Chart.xAxisFieldName)
                Sb.AppendLine(", SUM(" & Chart.yAxisFieldName & ") As " & Chart.yAxisFieldName)
                Sb.AppendLine(" FROM " & DtTable.TableName)
                Sb.AppendLine(" GROUP BY [" & Chart.xAxisFieldName & "] ")
                If Trim(Chart.Sort) <> "" Then
                    Sb.AppendLine(" ORDER BY " & Chart.Sort)
                Else
                    Sb.AppendLine(" ORDER BY [" & Chart.xAxisFieldName & "] ")
                End If

                Chart.DataSource = ExecuteQuery(Sb.ToString, DtTable)
            End If
        End If


    End Sub
    ''' <summary>
    ''' Runs the SQL text against the in-memory DataTable through DataSetQueryEngine. The command is
    ''' disposed after each query, and any exception goes back to the caller.
    ''' </summary>
    Private Function ExecuteQuery(ByVal Query As String, ByVal DtTable As DataTable) As DataTable
        Try
            Using Dc As New DataSetQueryEngine.DsCommand
                Return Dc.ExecuteDatable(Query, DtTable)
            End Using
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Example: "total_amount-(net)" becomes "total amount net" once underscores and hyphens turn
    ''' into spaces and brackets are removed, and then "Total Amount Net" after proper-casing.
    ''' </summary>
    Private Function GetFormatedDisplayText(ByVal Value As String) As String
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
    ''' <summary>
    ''' Sums the measures per calendar month, optionally split by SeriesCol, and returns a table of
    ''' Month plus the sums, with Nothing on any failure.
    ''' </summary>
    Private Function GetMonthWiseDetails(ByVal Dt As DataTable, ByVal DateFieldName As String, ByVal SeriesCol As String, ByVal RecordsToFetch As Integer, ByVal ParamArray MeasureFields() As String) As DataTable
        Dim CodeAdded, MonthAdded As Boolean
        Try
            Dim Sb As New Text.StringBuilder
            ' Helper columns are added to the caller's table so that the query can group by them.
            ' The flags record which ones this call added, so the Finally block never removes a
            ' column the caller already had; a pre-existing Month_Code or Month makes Add throw
            ' and the method return Nothing.
            Dt.Columns.Add("Month_Code", GetType(Int32))
            CodeAdded = True
            Dt.Columns.Add("Month", GetType(String))
            MonthAdded = True
            For Each Row In Dt.Rows
                If IsDate(Row(DateFieldName)) = True Then
                    ' Month_Code is the four-digit year followed by the two-digit month, so it
                    ' sorts chronologically; Month holds the abbreviated month name and year for
                    ' display. Rows without a valid date keep DBNull in both columns and are
                    ' summed as one group.
                    Row("Month_Code") = CStr(Year(CDate(Row(DateFieldName)))) & Format(Row(DateFieldName), "MM")
                    Row("Month") = Format(Row(DateFieldName), "MMM yyyy")
                End If
            Next
            Dim TopClause As String = ""
            If RecordsToFetch > 0 Then TopClause = " TOP " & RecordsToFetch

            ' With a limit, TOP keeps the N months with the largest first measure, ties ordered by
            ' month; without one, all months come back in time order. A series column is added to
            ' SELECT, GROUP BY and the end of ORDER BY.
            Sb.AppendLine("SELECT " & TopClause & " Month_Code, Month")
            If Trim(SeriesCol) <> "" Then
                Sb.AppendLine("," & SeriesCol)
            End If
            For Each Fld In MeasureFields
                Sb.AppendLine(", SUM(" & Fld & ") As " & Fld)

            Next

            Sb.AppendLine(" FROM " & Dt.TableName)
            Sb.AppendLine(" GROUP BY Month_Code, Month")
            If Trim(SeriesCol) <> "" Then
                Sb.AppendLine("," & SeriesCol)
            End If
            If RecordsToFetch > 0 Then
                Sb.AppendLine(" ORDER BY  " & MeasureFields(0) & " Desc, Month_Code ")
            Else
                Sb.AppendLine(" ORDER BY Month_Code ")
            End If
            If Trim(SeriesCol) <> "" Then
                Sb.AppendLine("," & SeriesCol)
            End If
            Dim DtMonth As DataTable = ExecuteQuery(Sb.ToString, Dt)
            ' Month_Code serves only for ordering and is dropped from the result; the caller's
            ' table is restored before returning, and the Finally block repeats the removal for
            ' the failure path.
            DtMonth.Columns.Remove("Month_Code")

            Dt.Columns.Remove("Month")
            Dt.Columns.Remove("Month_Code")
            Return DtMonth
        Catch ex As Exception
        Finally
            If MonthAdded AndAlso Dt.Columns.Contains("Month") Then
                Dt.Columns.Remove("Month")
            End If
            If CodeAdded AndAlso Dt.Columns.Contains("Month_Code") Then
                Dt.Columns.Remove("Month_Code")
            End If
        End Try
        ' Reached only after an exception, which is swallowed; Nothing tells callers that no chart
        ' can be made.
        Return Nothing
    End Function
    ''' <summary>
    ''' Sums the measures per month name and year so that the same month can be compared across
    ''' years, with calendar or April-start financial years. Four helper columns are added to the
    ''' caller's table for the query and removed afterwards; any failure is reported through the
    ''' Status event and returns Nothing.
    ''' </summary>
    Private Function GetMonthComparionDetails(ByVal Dt As DataTable, ByVal DateFieldName As String, ByVal SeriesCol As String, ByVal RecordsToFetch As Integer, ByVal FinYearWise As Boolean, ByVal ParamArray MeasureFields() As String) As DataTable
        Dim ColAdded As Boolean
        Try
            Dim Sb As New Text.StringBuilder
            Dt.Columns.Add("Month_Code", GetType(Int32))
            Dt.Columns.Add("Month", GetType(String))
            Dt.Columns.Add("Year", GetType(String))
            Dt.Columns.Add("Year_Code", GetType(Int32))

            ColAdded = True
            For Each Row In Dt.Rows
                If IsDate(Row(DateFieldName)) = True Then
                    Row("Month") = Format(Row(DateFieldName), "MMM")
                    If FinYearWise = True Then
                        Row("Year") = GetFinYearFromDate(Row(DateFieldName), True)
                        Row("Year_Code") = GetFinYearFromDate(Row(DateFieldName), False)
                        ' In financial mode months 1 to 3 become 13 to 15, so ordering by
                        ' Month_Code runs from April (4) to March (15); calendar mode uses 1 to
                        ' 12.
                        Row("Month_Code") = If(Val(Format(Row(DateFieldName), "MM")) < 4, Val(Format(Row(DateFieldName), "MM")) + 12, Val(Format(Row(DateFieldName), "MM")))
                    Else
                        Row("Month_Code") = Month(CDate(Row(DateFieldName)))

                        Row("Year") = Format(Row(DateFieldName), "yyyy")
                        Row("Year_Code") = Val(Format(Row(DateFieldName), "yyyy"))
                    End If
                End If
            Next

            Sb.AppendLine("SELECT Month_Code, Month, Year, Year_Code")
            If Trim(SeriesCol) <> "" Then
                Sb.AppendLine("," & SeriesCol)
            End If
            For Each Fld In MeasureFields
                Sb.AppendLine(", SUM(" & Fld & ") As " & Fld)

            Next

            Sb.AppendLine(" FROM " & Dt.TableName)
            Sb.AppendLine(" GROUP BY Month_Code, Month, Year, Year_Code")
            If Trim(SeriesCol) <> "" Then
                Sb.AppendLine("," & SeriesCol)
            End If
            ' Ordering by month first and year second keeps each month's years together;
            ' Month_Code is then dropped from the result, while Year_Code stays.
            Sb.AppendLine(" ORDER BY Month_Code, Year_Code ")
            If Trim(SeriesCol) <> "" Then
                Sb.AppendLine("," & SeriesCol)
            End If

            Dim DtMonth As DataTable = ExecuteQuery(Sb.ToString, Dt)
            DtMonth.Columns.Remove("Month_Code")

            Dt.Columns.Remove("Month")
            Dt.Columns.Remove("Month_Code")
            Dt.Columns.Remove("Year")
            Dt.Columns.Remove("Year_Code")
            Return DtMonth
        Catch ex As Exception
            ' The error text goes out through the Status event, and the method then returns
            ' Nothing.
            UpdateStatus(ex.Message)
        Finally


            If ColAdded = True Then
                If Dt.Columns.Contains("Month") Then
                    Dt.Columns.Remove("Month")
                End If
                If Dt.Columns.Contains("Month_Code") Then
                    Dt.Columns.Remove("Month_Code")
                End If
                If Dt.Columns.Contains("Year") Then
                    Dt.Columns.Remove("Year")
                End If
                If Dt.Columns.Contains("Year_Code") Then
                    Dt.Columns.Remove("Year_Code")
                End If
            End If
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Groups by calendar year, using an Int32 Year column added to the caller's table for the
    ''' length of the query. The limit, series and ordering rules match GetMonthWiseDetails, and the
    ''' Finally block always removes the added column, on success as well.
    ''' </summary>
    Private Function GetYearWiseDetails(ByVal Dt As DataTable, ByVal DateFieldName As String, ByVal SeriesCol As String, ByVal RecordsToFetch As Integer, ByVal ParamArray MeasureFields() As String) As DataTable
        Dim AdditionalColAdded As Boolean = False
        Try
            Dim Sb As New Text.StringBuilder
            Dt.Columns.Add("Year", GetType(Int32))
            AdditionalColAdded = True

            For Each Row In Dt.Rows
                If IsDate(Row(DateFieldName)) = True Then
                    Row("Year") = Year(CDate(Row(DateFieldName)))
                End If
            Next
            Dim TopClause As String = ""
            If RecordsToFetch > 0 Then TopClause = " TOP " & RecordsToFetch

            Sb.AppendLine("SELECT " & TopClause & " Year")
            If Trim(SeriesCol) <> "" Then
                Sb.AppendLine("," & SeriesCol)
            End If
            For Each Fld In MeasureFields

                Sb.AppendLine(", SUM(" & Fld & ") As " & Fld)

            Next

            Sb.AppendLine(" FROM " & Dt.TableName)
            Sb.AppendLine(" GROUP BY Year")
            If Trim(SeriesCol) <> "" Then
                Sb.AppendLine("," & SeriesCol)
            End If
            If RecordsToFetch > 0 Then
                Sb.AppendLine(" ORDER BY  " & MeasureFields(0) & " Desc, Year ")
            Else
                Sb.AppendLine(" ORDER BY Year ")
            End If
            If Trim(SeriesCol) <> "" Then
                Sb.AppendLine("," & SeriesCol)
            End If
            Dim DtMonth As DataTable = ExecuteQuery(Sb.ToString, Dt)

            Return DtMonth
        Catch ex As Exception
        Finally
            If AdditionalColAdded AndAlso Dt.Columns.Contains("Year") Then Dt.Columns.Remove("Year")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Financial years start in April. In months 4 to 12 of year Y the result is Y-(Y+1); in months
    ''' 1 to 3 it is (Y-1)-Y. Without the hyphen the two years run together into one digit string,
    ''' which callers store in an Int32 column that sorts chronologically.
    ''' </summary>
    Private Function GetFinYearFromDate(ByVal ParaDate As Date, ByVal ParaFormatted As Boolean) As String
        If ParaDate.Month >= 4 Then
            Return Format(ParaDate, "yyyy") & If(ParaFormatted, "-", "") & Format(ParaDate.AddYears(1), "yyyy")
        Else
            Return Format(ParaDate.AddYears(-1), "yyyy") & If(ParaFormatted, "-", "") & Format(ParaDate, "yyyy")
        End If
    End Function
    ''' <summary>
    ''' Groups by April-start financial year; Year holds the hyphenated label, and Year_Code, the
    ''' same years without the hyphen, orders the groups.
    ''' </summary>
    Private Function GetFinancialYearWiseDetails(ByVal Dt As DataTable, ByVal DateFieldName As String, ByVal SeriesCol As String, ByVal RecordsToFetch As Integer, ByVal ParamArray MeasureFields() As String) As DataTable
        Dim AdditionalColAdded As Boolean = False
        Try
            Dim Sb As New Text.StringBuilder
            Dt.Columns.Add("Year", GetType(String))
            Dt.Columns.Add("Year_Code", GetType(Int32))
            AdditionalColAdded = True

            For Each Row In Dt.Rows
                If IsDate(Row(DateFieldName)) = True Then
                    Row("Year") = GetFinYearFromDate(Row(DateFieldName), True)
                    Row("Year_Code") = GetFinYearFromDate(Row(DateFieldName), False)
                End If
            Next
            Dim TopClause As String = ""
            If RecordsToFetch > 0 Then TopClause = " TOP " & RecordsToFetch

            Sb.AppendLine("SELECT " & TopClause & " Year, Year_Code")
            If Trim(SeriesCol) <> "" Then
                Sb.AppendLine("," & SeriesCol)
            End If
            For Each Fld In MeasureFields

                Sb.AppendLine(", SUM(" & Fld & ") As " & Fld)

            Next

            Sb.AppendLine(" FROM " & Dt.TableName)
            Sb.AppendLine(" GROUP BY Year, Year_Code")
            If Trim(SeriesCol) <> "" Then
                Sb.AppendLine("," & SeriesCol)
            End If
            If RecordsToFetch > 0 Then
                Sb.AppendLine(" ORDER BY  " & MeasureFields(0) & " Desc, Year ")
            Else
                Sb.AppendLine(" ORDER BY Year_Code, Year ")
            End If
            If Trim(SeriesCol) <> "" Then
                Sb.AppendLine("," & SeriesCol)
            End If
            Dim DtMonth As DataTable = ExecuteQuery(Sb.ToString, Dt)
            ' Year_Code is removed from both the caller's table and the result once the query has
            ' run; the Finally block removes whatever is left after a failure.
            Dt.Columns.Remove("Year_Code")

            DtMonth.Columns.Remove("Year_Code")

            Return DtMonth
        Catch ex As Exception
        Finally
            If AdditionalColAdded Then
                If Dt.Columns.Contains("Year") Then Dt.Columns.Remove("Year")
                If Dt.Columns.Contains("Year_Code") Then Dt.Columns.Remove("Year_Code")

            End If
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Sums the measures per weekday and month, so that each weekday can be compared across months.
    ''' It uses four helper columns on the caller's table and returns Nothing on failure.
    ''' </summary>
    Private Function GetWeekDayNameComparisonTable(ByVal Dt As DataTable, ByVal DateFieldName As String, ByVal SeriesCol As String, ByVal RecordsToFetch As Integer, ByVal ParamArray MeasureFields() As String) As DataTable
        Dim IsColumnAdded As Boolean
        Try
            Dim Sb As New Text.StringBuilder
            Dt.Columns.Add("WeekDayName", GetType(String))
            Dt.Columns.Add("WeekDayCode", GetType(Int32))
            Dt.Columns.Add("Month_Code", GetType(Int32))
            Dt.Columns.Add("Month", GetType(String))
            IsColumnAdded = True
            For Each Row In Dt.Rows
                If IsDate(Row(DateFieldName)) = True Then
                    ' WeekDayCode takes the DayOfWeek number, 0 for Sunday to 6 for Saturday, and
                    ' sets the sort order; WeekDayName receives the same DayOfWeek value.
                    Row("WeekDayName") = CDate(Row(DateFieldName)).DayOfWeek
                    Row("WeekDayCode") = CDate(Row(DateFieldName)).DayOfWeek
                    Row("Month_Code") = Month(CDate(Row(DateFieldName)))
                    Row("Month") = Format(Row(DateFieldName), "MMM")

                End If
            Next
            Sb.AppendLine("SELECT WeekDayName,WeekDayCode, Month_Code,Month ")
            If Trim(SeriesCol) <> "" Then
                Sb.AppendLine("," & SeriesCol)
            End If
            For Each Fld In MeasureFields

                Sb.AppendLine(", SUM(" & Fld & ") As " & Fld)


            Next

            Sb.AppendLine(" FROM " & Dt.TableName)
            Sb.AppendLine(" GROUP BY WeekDayName,WeekDayCode, Month_Code, Month ")
            If Trim(SeriesCol) <> "" Then
                Sb.AppendLine("," & SeriesCol)
            End If
            ' Ordered by weekday first and month second, so each weekday's months sit together in
            ' the result.
            Sb.AppendLine(" ORDER BY WeekDayCode, Month_Code ")
            If Trim(SeriesCol) <> "" Then
                Sb.AppendLine("," & SeriesCol)
            End If
            Dim DtWeekDay As DataTable = ExecuteQuery(Sb.ToString, Dt)
            DtWeekDay.Columns.Remove("WeekDayCode")
            DtWeekDay.Columns.Remove("Month_Code")

            Dt.Columns.Remove("WeekDayCode")
            Dt.Columns.Remove("WeekDayName")
            Dt.Columns.Remove("Month_Code")
            Dt.Columns.Remove("Month")
            Return DtWeekDay
        Catch ex As Exception
        Finally

            If IsColumnAdded Then
                If Dt.Columns.Contains("WeekDayCode") Then Dt.Columns.Remove("WeekDayCode")
                If Dt.Columns.Contains("WeekDayName") Then Dt.Columns.Remove("WeekDayName")
                If Dt.Columns.Contains("Month_Code") Then Dt.Columns.Remove("Month_Code")
                If Dt.Columns.Contains("Month") Then Dt.Columns.Remove("Month")
            End If
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Sums the measures per weekday, optionally split by SeriesCol, and returns Nothing on failure
    ''' after sending the error to the Status event.
    ''' </summary>
    Private Function GetWeekDayNameWiseTable(ByVal Dt As DataTable, ByVal DateFieldName As String, ByVal SeriesCol As String, ByVal RecordsToFetch As Integer, ByVal ParamArray MeasureFields() As String) As DataTable
        Dim NameAdded, CodeAdded As Boolean
        Try
            Dim Sb As New Text.StringBuilder
            Dt.Columns.Add("WeekDayName", GetType(String))
            NameAdded = True
            Dt.Columns.Add("WeekDayCode", GetType(Int32))
            CodeAdded = True
            For Each Row In Dt.Rows
                If IsDate(Row(DateFieldName)) = True Then
                    Row("WeekDayName") = CDate(Row(DateFieldName)).DayOfWeek
                    Row("WeekDayCode") = CDate(Row(DateFieldName)).DayOfWeek
                End If
            Next
            Dim TopClause As String = ""
            If RecordsToFetch > 0 Then TopClause = " TOP " & RecordsToFetch

            Sb.AppendLine("SELECT " & TopClause & " WeekDayName,WeekDayCode ")
            If Trim(SeriesCol) <> "" Then
                Sb.AppendLine("," & SeriesCol)
            End If
            For Each Fld In MeasureFields

                Sb.AppendLine(", SUM(" & Fld & ") As " & Fld)

            Next

            Sb.AppendLine(" FROM " & Dt.TableName)
            Sb.AppendLine(" GROUP BY WeekDayName,WeekDayCode ")
            If Trim(SeriesCol) <> "" Then
                Sb.AppendLine("," & SeriesCol)
            End If
            If RecordsToFetch > 0 Then
                ' With a limit, the N weekdays with the largest first measure come first;
                ' otherwise they are in Sunday-first order by WeekDayCode.
                Sb.AppendLine(" ORDER BY " & MeasureFields(0) & " Desc,WeekDayCode ")
            Else
                Sb.AppendLine(" ORDER BY WeekDayCode ")
            End If
            If Trim(SeriesCol) <> "" Then
                Sb.AppendLine("," & SeriesCol)
            End If
            Dim DtWeekDay As DataTable = ExecuteQuery(Sb.ToString, Dt)
            DtWeekDay.Columns.Remove("WeekDayCode")
            Dt.Columns.Remove("WeekDayCode")
            Dt.Columns.Remove("WeekDayName")
            Return DtWeekDay
        Catch ex As Exception

            UpdateStatus(ex.Message)
        Finally
            If CodeAdded AndAlso Dt.Columns.Contains("WeekDayCode") Then Dt.Columns.Remove("WeekDayCode")
            If NameAdded AndAlso Dt.Columns.Contains("WeekDayName") Then Dt.Columns.Remove("WeekDayName")
        End Try
        Return Nothing
    End Function


    Dim PropDateFormats As String
    Dim DicFormattedColumns As New Dictionary(Of String, String)

    Private Function UpadateDateFields(ByVal Dt As DataTable)
        Dim DtCal As New DataTable
        DtCal.TableName = "CAL"
        If Trim(Dt.TableName) <> "" Then
        End If

        Dim DsMain As New DataSet()

        Dim Formats() As String = Split(PropDateFormats, " ")
        Dim DateCols As New List(Of DataColumn)
        For Each Col As DataColumn In Dt.Columns
            If Col.DataType Is GetType(Date) Then DateCols.Add(Col)
        Next
        For Each Col In DateCols
            For Each Frmt In Formats
                Dim FSplit() As String = Split(Frmt, "|")
                Dim NewColName As String = Col.ColumnName & "_" & FSplit(1)
                Dim NewOrderColName As String = Col.ColumnName & "_" & FSplit(1) & "_Order"
                Dt.Columns.Add(NewOrderColName, GetType(Date))

                Dim NewFormattedCol As DataColumn = Dt.Columns.Add(NewColName, GetType(Date))

                NewFormattedCol.ExtendedProperties.Add("FORMAT", FSplit(0))
                DicFormattedColumns.Add(NewColName, Col.ColumnName)
            Next
        Next

        For Each Row In Dt.Rows
            For Each DcFormatted In DicFormattedColumns
                If IsDate(Row(DcFormatted.Value) & "") = False Then
                    Row(DcFormatted.Key) = System.DBNull.Value
                    Row(DcFormatted.Key & "_Order") = System.DBNull.Value
                Else
                    Row(DcFormatted.Key) = System.DBNull.Value
                    Row(DcFormatted.Key & "_Order") = System.DBNull.Value
                End If
            Next
        Next
    End Function
    Private Function GetColFormat(ByVal ColName As String) As String
    End Function
    ''' <summary>
    ''' Adds one label per measure, comparing the current period (Period_Flag 0) with the previous
    ''' one (Period_Flag 1), so it has to run after AddPeriodColumn and before Period_Flag is
    ''' removed. Sizes and colours follow the label rules in Prepare, except that the colour index
    ''' starts at 0, so the first label's Color is 0.
    ''' </summary>
    Private Sub AddComparisonLabels(ByVal DtTable As DataTable, ByVal NumericCols As Dictionary(Of String, String))
        Dim VarNextColumnIndex, VarNextChartTypeIndex, VarNumericLabelCount As Integer
        Dim ChartTemplateCount As Integer = 0
        Dim ChartType As Short = 1
        VarNextColumnIndex = 0
        VarNextChartTypeIndex = 4
        VarNumericLabelCount = NumericCols.Count
        Dim ColFilterCriteria As String = " Period_Flag = 0 "
        Dim SeriresByCriteria As String = " Period_Flag = 1 "

        Dim Col1 As String = ""
        Dim Col1Values As Double = 0
        Dim Col2 As String = ""
        Dim Col2Values As Double = 0

        Dim Col1Title, Col2Title As String
        ' Sets the suffix for the current value's title and the caption for the previous value.
        Select Case ComparisonChartType
            Case enumComparisonChartType.MonthToMonth
                Col1Title = " This Month"
                Col2Title = " Last Month"
            Case enumComparisonChartType.TodayYesterday
                Col1Title = " Today"
                Col2Title = " Yesterday"
            Case enumComparisonChartType.WeekToWeek
                Col1Title = " This Week"
                Col2Title = " Last Week"
            Case enumComparisonChartType.YearToYear
                Col1Title = " This Year"
                Col2Title = " Last Year"
        End Select


        Dim VarLabelContainerType As dbStatsLabel.enumStatsLabelContainerType
        If VarNumericLabelCount = 1 Then
            VarLabelContainerType = dbStatsLabel.enumStatsLabelContainerType.Size3
            VarNextChartTypeIndex = 1
        ElseIf VarNumericLabelCount = 2 Then
            VarLabelContainerType = dbStatsLabel.enumStatsLabelContainerType.Size6
            VarNextChartTypeIndex = 2
        ElseIf VarNumericLabelCount = 3 Then
            VarLabelContainerType = dbStatsLabel.enumStatsLabelContainerType.Size9
            VarNextChartTypeIndex = 3
        ElseIf VarNumericLabelCount = 4 Then
            VarLabelContainerType = dbStatsLabel.enumStatsLabelContainerType.Size12
            VarNextChartTypeIndex = 4
        End If
        Dim sb As New Text.StringBuilder
        For Each Col In NumericCols
            Dim DtCol1 As DataTable = LogicADONET.DataTableExtensions.Consolidate(DtTable, "", Col.Value, "", ColFilterCriteria)
            Col1 = Me.GetFormatedDisplayText(Col.Value) & Col1Title
            Col1Values = 0
            ' A period with no rows counts as 0.
            If DtCol1.Rows.Count > 0 Then Col1Values = DtCol1.Rows(0)(Col.Value)

            Dim DtCol2 As DataTable = LogicADONET.DataTableExtensions.Consolidate(DtTable, "", Col.Value, "", SeriresByCriteria)
            Col2 = Col2Title
            Col2Values = 0
            If DtCol2.Rows.Count > 0 Then Col2Values = DtCol2.Rows(0)(Col.Value)

            Dim StatsLabel As New dbStatsLabel(VarLabelContainerType)

            StatsLabel.FeatureIcon = GetTrendIcon(Col.Key)

            StatsLabel.Color = ChartType * VarNextColumnIndex
            StatsLabel.MainTitle = Col1
            StatsLabel.MainValue = Col1Values
            StatsLabel.SubValueTitle = Col2
            StatsLabel.SubValue = Col2Values
            ' The arrow points down in red only when the previous value is strictly larger; a tie
            ' or growth shows a green up arrow. Example: this month 120 and last month 150 give a
            ' red down arrow.
            If Col2Values > Col1Values Then
                StatsLabel.TrendIcon = dbIcons.Directional.arrow_circle_down
                StatsLabel.TrendIcon.IconColor = Color.Red
            Else
                StatsLabel.TrendIcon = dbIcons.Directional.arrow_circle_up
                StatsLabel.TrendIcon.IconColor = Color.Green
            End If

            If VarNextColumnIndex = 0 Then
                VarNextColumnIndex = 4
            Else
                VarNextColumnIndex = VarNextColumnIndex + 3
            End If
            If ChartType > 9 Then ChartType = 0
            If VarNextColumnIndex > 29 Then
                VarNextColumnIndex = 1
                ChartType = ChartType + 1
            End If

            ChartTemplateCount = ChartTemplateCount + 1
            If ChartTemplateCount = VarNextChartTypeIndex Then
                VarNumericLabelCount = VarNumericLabelCount - VarNextChartTypeIndex
                If VarNumericLabelCount = 1 Then
                    VarLabelContainerType = dbStatsLabel.enumStatsLabelContainerType.Size3
                    VarNextChartTypeIndex = 1
                ElseIf VarNumericLabelCount = 2 Then
                    VarLabelContainerType = dbStatsLabel.enumStatsLabelContainerType.Size6
                    VarNextChartTypeIndex = 2
                ElseIf VarNumericLabelCount = 3 Then
                    VarLabelContainerType = dbStatsLabel.enumStatsLabelContainerType.Size9
                    VarNextChartTypeIndex = 3
                ElseIf VarNumericLabelCount = 4 Then
                    VarLabelContainerType = dbStatsLabel.enumStatsLabelContainerType.Size12
                    VarNextChartTypeIndex = 4
                End If
            End If
            AddLabel(StatsLabel)

        Next


    End Sub
    ''' <summary>
    ''' Picks the label icon from words in the measure name, ignoring case: QUANTITY or UNIT give
    ''' the cubes icon, AMOUNT the rupee icon, and anything else the text icon. UNIT is tested
    ''' first, so a name containing both UNIT and AMOUNT gets cubes.
    ''' </summary>
    Private Function GetTrendIcon(ByVal Title As String) As dbIconInfo
        If Title.ToUpper.Contains("QUANTITY") OrElse Title.ToUpper.Contains("UNIT") Then
            Return dbIcons.Web.cubes
        ElseIf Title.ToUpper.Contains("AMOUNT") OrElse Title.ToUpper.Contains("UNIT") Then
            Return dbIcons.Currency.rupee
        Else
            Return dbIcons.Common.text
        End If
    End Function

    ''' <summary>
    ''' Adds Period (display text) and Period_Flag (0 current, 1 previous) from DateFieldName
    ''' according to ComparisonChartType. Rows without a valid date keep DBNull in both columns.
    ''' </summary>
    Private Sub AddPeriodColumn(ByVal dt As DataTable, ByVal DateFieldName As String)
        Try
            Dim Sb As New Text.StringBuilder
            dt.Columns.Add("Period", GetType(String))
            dt.Columns.Add("Period_Flag", GetType(Int32))
            For Each Row In dt.Rows
                If IsDate(Row(DateFieldName)) = True Then
                    Select Case ComparisonChartType
                        Case enumComparisonChartType.TodayYesterday
                            ' Only rows dated today are current; every other date, however old, is
                            ' labelled Yesterday.
                            If CDate(Row(DateFieldName)).Date = Today Then
                                Row("Period") = "Today"
                                Row("Period_Flag") = 0
                            Else
                                Row("Period") = "Yesterday"
                                Row("Period_Flag") = 1
                            End If
                        Case enumComparisonChartType.WeekToWeek
                            ' The last seven days including today are current; anything older is
                            ' Last Week.
                            If CDate(Row(DateFieldName)).Date >= Today.AddDays(-6) Then
                                Row("Period") = "Current Week"
                                Row("Period_Flag") = 0
                            Else
                                Row("Period") = "Last Week"
                                Row("Period_Flag") = 1
                            End If
                        Case enumComparisonChartType.YearToYear
                            ' The current calendar year gets flag 0 and every other year flag 1,
                            ' while Period holds each row's own year.
                            If CDate(CDate(Row(DateFieldName)).Date).Year = Today.Year Then
                                Row("Period") = Format(Row(DateFieldName), "yyyy")
                                Row("Period_Flag") = 0
                            Else
                                Row("Period") = Format(Row(DateFieldName), "yyyy")
                                Row("Period_Flag") = 1
                            End If
                        Case enumComparisonChartType.MonthToMonth
                            ' Matched on the month number alone, so the same month of an earlier
                            ' year also counts as current.
                            If CDate(CDate(Row(DateFieldName)).Date).Month = Today.Month Then
                                Row("Period") = Format(Row(DateFieldName), "MMM") & " (Current)"
                                Row("Period_Flag") = 0
                            Else
                                Row("Period") = Format(Row(DateFieldName), "MMM") & " (Previous)"
                                Row("Period_Flag") = 1
                            End If
                    End Select


                End If
            Next
            ' The date column is removed from the caller's table once the flags are set; any
            ' exception in this method is swallowed, leaving whatever columns were already added.
            dt.Columns.Remove(DateFieldName)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds Year, Month, WeekDayName and Date columns derived from DateFieldName and keeps only
    ''' those that DashboardDateGrouping asks for. In pivot mode the values carry sortable number
    ''' prefixes and the input table itself is changed and returned. Otherwise a trimmed copy is
    ''' returned and the input is restored. Any failure returns Nothing.
    ''' </summary>
    Private Function GroupByDates(ByVal Dt As DataTable, ByVal DateFieldName As String, Optional ByVal PivotGrid As Boolean = False) As DataTable
        Dim YearAdded, DateAdded As Boolean
        Try
            Dim StrDailyGrouping As List(Of String) = Split(Me.DashboardDateGrouping, ",").ToList
            Dim sb As New Text.StringBuilder
            If Dt.Columns.Contains("Year") = False Then
                Dt.Columns.Add("Year", GetType(String))
                YearAdded = True

            End If
            Dt.Columns.Add("Month", GetType(String))
            Dt.Columns.Add("WeekDayName", GetType(String))
            If Dt.Columns.Contains("Date") = False Then
                Dt.Columns.Add("Date", GetType(DateTime))
                DateAdded = True
            End If

            ' The new columns are moved to where the date column was, in the order Year, Month,
            ' WeekDayName, Date; when no column matches DateFieldName they go to the front.
            Dim DateColIndex As Integer = 0
            For i As Integer = 0 To Dt.Columns.Count - 1
                If Dt.Columns(i).ColumnName = DateFieldName Then
                    DateColIndex = i
                    Exit For
                End If
            Next
            Dt.Columns("Year").SetOrdinal(DateColIndex)
            Dt.Columns("Month").SetOrdinal(DateColIndex + 1)
            Dt.Columns("WeekDayName").SetOrdinal(DateColIndex + 2)
            Dt.Columns("Date").SetOrdinal(DateColIndex + 3)
            ' In pivot mode the derived columns are tagged with a PIVOTTYPE extended property of
            ' 1.
            If PivotGrid Then
                Dt.Columns("Year").ExtendedProperties.Add("PIVOTTYPE", 1)
                Dt.Columns("Month").ExtendedProperties.Add("PIVOTTYPE", 1)
                Dt.Columns("WeekDayName").ExtendedProperties.Add("PIVOTTYPE", 1)
                Dt.Columns("Date").ExtendedProperties.Add("PIVOTTYPE", 1)
            End If
            For Each Row In Dt.Rows
                If IsDate(Row(DateFieldName)) = True Then

                    If PivotGrid Then
                        If StrDailyGrouping.Contains("6") = True Then
                            Dim VarMonth As Integer = CDate(Row(DateFieldName)).Month
                            If VarMonth >= 4 Then
                                VarMonth = VarMonth - 3
                            Else
                                VarMonth = 9 + VarMonth
                            End If

                            ' In financial mode the month is prefixed with its position in an
                            ' April-start year, so April becomes (01)April and March (12)March,
                            ' and text sorting follows the financial year. Otherwise the calendar
                            ' number is used, as in (03)March.
                            Row("Month") = "(" & Format(VarMonth, "00") & ")" & Format(Row(DateFieldName), "MMMM")
                        Else
                            Row("Month") = Format(Row(DateFieldName), "(MM)MMMM")
                        End If
                    Else
                        Row("Month") = Format(Row(DateFieldName), "MMM")
                    End If
                    If StrDailyGrouping.Contains("6") = True Then
                        Row("Year") = GetFinYearFromDate(Row(DateFieldName), True)
                    Else
                        ' Calendar years are stored as the year number, financial years as the
                        ' hyphenated pair.
                        Row("Year") = Val(Format(Row(DateFieldName), "yyyy"))
                    End If
                    If PivotGrid Then
                        Dim VarWeekDayNo As Int16 = CDate(Row(DateFieldName)).DayOfWeek

                        ' The pivot weekday text starts with the DayOfWeek number, as in
                        ' (0)Sunday, so the names sort from Sunday.
                        Row("WeekDayName") = "(" & VarWeekDayNo & ")" & CDate(Row(DateFieldName)).DayOfWeek.ToString
                    Else
                        Row("WeekDayName") = CDate(Row(DateFieldName)).DayOfWeek
                    End If

                    Row("Date") = CDate(Row(DateFieldName)).Date
                End If
            Next
            ' Pivot mode returns the changed input table itself, without the original date column.
            ' Only the columns for the requested codes remain: 1 keeps Month, 2 or 6 Year, 3
            ' WeekDayName and 0 Date.
            If PivotGrid Then
                If StrDailyGrouping.Contains("1") = False Then Dt.Columns.Remove("Month")
                If StrDailyGrouping.Contains("2") = False AndAlso StrDailyGrouping.Contains("6") = False Then
                    Dt.Columns.Remove("year")
                End If
                If StrDailyGrouping.Contains("3") = False Then Dt.Columns.Remove("WeekDayName")
                If StrDailyGrouping.Contains("0") = False Then
                    Dt.Columns.Remove("Date")
                    Dt.Columns.Remove(DateFieldName)
                Else
                    Dt.Columns.Remove(DateFieldName)
                End If
                Return Dt
            End If

            ' Non-pivot mode returns a trimmed copy that keeps the original date column; the
            ' Finally block then strips the helper columns from the caller's table.
            Dim FinalDt As DataTable = Dt.Copy
            If StrDailyGrouping.Contains("1") = False Then FinalDt.Columns.Remove("Month")
            If StrDailyGrouping.Contains("2") = False AndAlso StrDailyGrouping.Contains("6") = False Then FinalDt.Columns.Remove("year")
            If StrDailyGrouping.Contains("3") = False Then FinalDt.Columns.Remove("WeekDayName")
            If StrDailyGrouping.Contains("0") = False Then
                FinalDt.Columns.Remove("Date")
            End If

            Return FinalDt
        Catch ex As Exception
        Finally
            If PivotGrid = False Then
                If YearAdded AndAlso Dt.Columns.Contains("Year") Then Dt.Columns.Remove("Year")
                If Dt.Columns.Contains("Month") Then Dt.Columns.Remove("Month")
                If Dt.Columns.Contains("WeekDayName") Then Dt.Columns.Remove("WeekDayName")
                If DateAdded AndAlso Dt.Columns.Contains("Date") Then Dt.Columns.Remove("Date")

            End If
        End Try

        Return Nothing
    End Function
    ''' <summary>
    ''' Adds a single drill-down chart over either the date-grouped data or all dimensions summed by
    ''' measure. It does nothing when DrillDownChartType is 0.
    ''' </summary>
    Private Sub AddDrillDownChart(ByVal DtTable As DataTable, ByVal DimensionColumns As Dictionary(Of String, String), ByVal TempNumericCols As Dictionary(Of String, String), ByVal TempDateCols As Dictionary(Of String, String))
        If DrillDownChartType = 0 Then Exit Sub

        Dim ChartType As dbChartBase.dbPivotChartType = DrillDownChartType - 1
        Dim Sb As New Text.StringBuilder
        Dim Chart As New dbChart
        Chart.ChartType = dbChartBase.dbChartType.DrillDownChart
        Chart.PivotChartType = ChartType
        If Trim(Me.DashboardDateGrouping) <> "" AndAlso TempDateCols.Count > 0 Then
            ' With date grouping, the chart uses GroupByDates' copy of the table without the first
            ' date column, so its fields are the remaining columns plus the chosen period columns;
            ' Nothing from GroupByDates means no chart.
            Dim DtDate As DataTable = GroupByDates(DtTable, TempDateCols.Values.ToList(0))
            If DtDate IsNot Nothing Then
                DtDate.Columns.Remove(TempDateCols.Values.ToList(0))
                If DtDate.TableName = "" Then DtDate.TableName = "data"
                Chart.DataSource = DtDate
            End If

        Else
            Sb = New Text.StringBuilder
            Dim AxisValues As New Text.StringBuilder
            Dim GroupByValues As New Text.StringBuilder
            ' Otherwise every dimension is grouped and every measure summed. Example with Region,
            ' Product and Amount: SELECT Region,Product,SUM(Amount) As Amount FROM Data GROUP BY
            ' Region,Product ORDER BY Region,Product.
            For Each Col In DimensionColumns

                If AxisValues.Length > 0 Then AxisValues.Append(",")
                AxisValues.Append(Col.Value)

                If GroupByValues.Length > 0 Then GroupByValues.Append(",")
                GroupByValues.Append(Col.Value)

            Next
            For Each Col In TempNumericCols
                If AxisValues.Length > 0 Then AxisValues.Append(",")
                AxisValues.Append("SUM(" & Col.Value & ") As " & Col.Value)
            Next
            Sb.Append("SELECT " & AxisValues.ToString)
            Sb.AppendLine(" FROM " & DtTable.TableName)
            Sb.AppendLine(" GROUP BY " & GroupByValues.ToString)
            Sb.AppendLine(" ORDER BY " & GroupByValues.ToString)
            Dim Dt As DataTable = ExecuteQuery(Sb.ToString, DtTable)
            Chart.DataSource = Dt
        End If

        If Chart.DataSource IsNot Nothing Then
            AddChart(Chart, "Drill Down Chart", 6)
        End If


    End Sub
    ''' <summary>
    ''' The last five members reuse the values of the first five, so a value set through either name
    ''' is the same value in every check against None, MonthToMonth, WeekToWeek, TodayYesterday or
    ''' YearToYear.
    ''' </summary>
    Public Enum enumComparisonChartType
        None
        MonthToMonth
        WeekToWeek
        TodayYesterday
        YearToYear
        NotSet = None
        Month_to_Month = TodayYesterday
        Week_to_Week = WeekToWeek
        Year_to_Year = MonthToMonth
        Custom_Year_Comparison = YearToYear
    End Enum
#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If

        End If
        Me.disposedValue = True
    End Sub


    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
    End Sub
#End Region
    ''' <summary>
    ''' One dashboard item: the object to render, its heading, its width within a 12-column row, and
    ''' an optional panel that replaces the width-based choice when GeneratePage picks a container.
    ''' </summary>
    <Serializable()>
    Public Class ChartInfo
        Public Property Chart As dbChartBase
        Public Property Title As String
        ''' <summary>
        ''' The default 4 is what the panel-based overloads keep when the panel is not one of the
        ''' sortable panel types.
        ''' </summary>
        Public Property ColSpan As Int16 = 4
        Public Property ParentContainer As ContainerPosition = ContainerPosition.none

        ''' <summary>
        ''' NonSerialized keeps the panel out of binary serialization, so an item restored that way
        ''' has no panel, and GeneratePage falls back to ColSpan.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()>
        <NonSerialized()>
        Private _Panel As Object
        Property Panel As Object
            Get
                Return _Panel
            End Get
            Set(value As Object)
                _Panel = value
            End Set
        End Property
        Public Enum ContainerPosition
            none
            Left
            Middle
            Right
        End Enum
    End Class

End Class
