' Turns a DataTable, or charts, grids, tables, labels and pivot objects supplied by the caller,
' into a dbPage of laid-out panels. The Add methods copy the dashboard-wide settings onto each
' object and queue it in LstCharts with a column span out of 12. When nothing was queued,
' GeneratePage has Prepare inspect the table's column types and queue stats labels and grouped
' charts itself. GeneratePage then walks LstCharts in order, fills chart data through
' SetDataSource and the in-memory query runner ExecuteQuery, and wraps each chart in a titled
' container and a template panel chosen by its span. NextContainer keeps a running 12-column row
' budget that every AddChart call shares, so the span a chart receives depends on the order charts
' are added.
Imports System.Text
Imports Logic.Net.HTMLDashboardObjects
Imports Logic.NET.DataSetQueryEngine
Imports LogicADONET

''' <summary>
''' Marked Serializable, as is ChartInfo, so a configured dashboard can be stored together with its
''' queue of items.
''' </summary>
<Serializable()> _
Public Class LogicDashboard
    Implements IDisposable

    ''' <summary>
    ''' Passed to each dbTemplateManager created in Prepare and GeneratePage; those managers supply
    ''' the requested spans and the panels used for layout.
    ''' </summary>
    Public Property DbTemplate As dbTemplateManager.dbTemplateType = dbTemplateManager.dbTemplateType.Template2
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Read only by GeneratePage. A blank or whitespace title makes the page header "Dashboard" and
    ''' leaves the subtitle unused. With the parameterless constructor this stays Nothing, which
    ''' Trim treats as empty, so the header is also "Dashboard".
    ''' </summary>
    Private VarTitle As String
    Private VarSubTitle As String

    Public Sub New(ByVal Title As String, ByVal SubTitle As String)
        VarTitle = Title
        VarSubTitle = SubTitle
    End Sub

    Public Sub New(ByVal Title As String)
        VarTitle = Title
        VarSubTitle = ""

    End Sub

    ''' <summary>
    ''' When True, Prepare asks its template manager for each grouped chart instead of cycling
    ''' through its own chart types.
    ''' </summary>
    Public Property UseChartTypesFromTemplate As Boolean = False
    ''' <summary>
    ''' When True, Prepare skips the row of stats labels entirely; the grouped charts are still
    ''' built.
    ''' </summary>
    Public Property DoNotPlotLabels As Boolean
    ''' <summary>
    ''' Affects only Prepare's groupings of 20 rows or more: True shows them as full-width tables
    ''' instead of line, column or bar charts.
    ''' </summary>
    Public Property PlotTables As Boolean
    ''' <summary>
    ''' Forces every chart added through the AddChart overloads to Table type, after the other
    ''' settings are copied; the other Add methods ignore it.
    ''' </summary>
    Public Property PlotTablesOnly As Boolean = False
    ''' <summary>
    ''' Zero or less means all rows. A positive value makes Prepare give its charts a descending
    ''' sort and a "Top N" title prefix, and makes SetDataSource add TOP N to its query, even for
    ''' charts that already carry data.
    ''' </summary>
    Public Property RecordsToFetch As Integer
    ''' <summary>
    ''' When True, Prepare adds one full-width pivot-type chart over the whole table after its
    ''' paired charts.
    ''' </summary>
    Public Property AddPivotChartInDB As Boolean = False

    ''' <summary>
    ''' Items in add order; GeneratePage renders them in this order and runs Prepare only when the
    ''' list is empty. GeneratePage does not clear it, so calling GeneratePage again on the same
    ''' instance renders the same items again without re-running Prepare.
    ''' </summary>
    Public Property LstCharts As New List(Of ChartInfo)
    ''' <summary>
    ''' Adds a chart with a span out of 12. A requested span of 4 is treated as automatic and
    ''' resized from the row count of a chart that already has data. Any span then passes through
    ''' NextContainer, which fits it to the row being filled, and the final span also picks the
    ''' default legend position.
    ''' </summary>
    Public Sub AddChart(ByVal Chart As dbChart, ByVal Title As String, ByVal ColSpan As Int16)
        ' Once LstCharts holds ObjectCount items or more, further charts are dropped; zero means
        ' no cap. The other Add methods do not check this, but their items still count towards it.
        If ObjectCount > 0 And LstCharts.Count >= ObjectCount Then Exit Sub
        If Not Chart.DataSource Is Nothing Then
            ' Example: span 4 with 22 rows becomes 12, and with 12 rows becomes 6. With 8 rows it
            ' stays 4 at the default Height400 but becomes 6 at Height500, Height325 or Height200.
            ' Other requested spans skip this step.
            If ColSpan = 4 Then
                If Chart.DataSource.Rows.Count >= 20 Then
                    ColSpan = 12
                ElseIf Chart.DataSource.Rows.Count >= 15 Then
                    ColSpan = 6
                ElseIf Chart.DataSource.Rows.Count >= 10 Then
                    ColSpan = 6
                Else
                    If ChartHeight = dbChart.enumChartHeight.Height500 OrElse ChartHeight = dbChart.enumChartHeight.Height325 OrElse ChartHeight = dbChart.enumChartHeight.Height200 Then
                        ColSpan = 6
                    Else
                        ColSpan = 4
                    End If
                End If
            End If
        End If
        ' Must follow the resizing so that the row budget is charged with the final span. Example:
        ' a resized 6 with 8 columns left leaves 2, so NextContainer returns 8 and the row closes.
        ColSpan = NextContainer(ColSpan)
        ' Copies the dashboard-wide display settings onto the chart and overwrites whatever the
        ' caller set on it.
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
        Dim ObjCInfo As New ChartInfo
        ObjCInfo.Chart = Chart
        ' Applied after the settings, so any chart type chosen by the caller or by Prepare is
        ' replaced by a table.
        If PlotTablesOnly Then
            Chart.ChartType = dbChart.dbChartType.Table
        End If
        Chart.ChartTitle = Title
        ' The chart keeps the raw title, while the container heading that GeneratePage shows uses
        ' the cleaned text; for example "sales_total" becomes "Sales Total".
        ObjCInfo.Title = GetFormatedDisplayText(Title)
        ObjCInfo.ColSpan = ColSpan
        'Default Legend 
        If Chart.LegendPosition = dbChart.enumLegendPosition.Default Then
            If ObjCInfo.ColSpan = 4 Then
                Chart.LegendPosition = dbChart.enumLegendPosition.None
            ElseIf ObjCInfo.ColSpan = 6 Then
                Chart.LegendPosition = dbChart.enumLegendPosition.Bottom
            Else
                Chart.LegendPosition = dbChart.enumLegendPosition.Right
            End If
        End If
        LstCharts.Add(ObjCInfo)
    End Sub
    ''' <summary>
    ''' Queues a grid with the caller's span unchanged: no resizing, no NextContainer, and only the
    ''' theme copied. Because NextContainer is bypassed, the shared row budget is not charged for
    ''' it.
    ''' </summary>
    Public Sub AddGrid(ByVal Table As Logic.Net.HTMLDashboardObjects.SyncfusionGrid, ByVal Title As String, ByVal ColSpan As Integer)
        Dim ObjCInfo As New ChartInfo
        Table.ChartTheme = ChartTheme
        ObjCInfo.Chart = Table
        ObjCInfo.Title = Title
        ObjCInfo.ColSpan = ColSpan
        LstCharts.Add(ObjCInfo)
    End Sub

    ''' <summary>
    ''' Uses the same settings and sizing as the span overload, but the span comes from the panel
    ''' type. A 4-column, 8-column or full-width sortable panel gives 4, 8 or 12 and is then
    ''' discarded, so GeneratePage picks a template panel. Any other panel object is kept and
    ''' GeneratePage uses it as is; the span then starts from ChartInfo's default of 4 and steers
    ''' only the legend.
    ''' </summary>
    Public Sub AddChart(ByVal Chart As dbChart, ByVal Title As String, ByVal Panel As dbObjectBase)
        If ObjectCount > 0 And LstCharts.Count >= ObjectCount Then Exit Sub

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
        If PlotTablesOnly Then
            Chart.ChartType = dbChart.dbChartType.Table
        End If

        Dim ObjCInfo As New ChartInfo

        If TypeOf Panel Is dbSortablePanel4Col Then
            ObjCInfo.ColSpan = 4
            Panel = Nothing
        ElseIf TypeOf Panel Is dbSortablePanel8Col Then
            ObjCInfo.ColSpan = 8
            Panel = Nothing
        ElseIf TypeOf Panel Is dbSortablePanelFullWidth Then
            ObjCInfo.ColSpan = 12
            Panel = Nothing
        End If
        ' Runs after the panel mapping, so a 4-column sortable panel whose chart has 25 rows ends
        ' up 12 wide; an 8-column or full-width panel is never resized here.
        If Not Chart.DataSource Is Nothing Then
            If ObjCInfo.ColSpan = 4 Then
                If Chart.DataSource.Rows.Count >= 20 Then
                    ObjCInfo.ColSpan = 12
                ElseIf Chart.DataSource.Rows.Count >= 15 Then
                    ObjCInfo.ColSpan = 6
                ElseIf Chart.DataSource.Rows.Count >= 10 Then
                    ObjCInfo.ColSpan = 6
                Else
                    If ChartHeight = dbChart.enumChartHeight.Height500 OrElse ChartHeight = dbChart.enumChartHeight.Height325 OrElse ChartHeight = dbChart.enumChartHeight.Height200 Then
                        ObjCInfo.ColSpan = 6
                    Else
                        ObjCInfo.ColSpan = 4
                    End If
                End If
            End If
        End If
        ' Charges the row budget even when a kept panel means the span is not used for the panel
        ' choice.
        ObjCInfo.ColSpan = NextContainer(ObjCInfo.ColSpan)
        'Default Legend 
        If Chart.LegendPosition = dbChart.enumLegendPosition.Default Then
            If ObjCInfo.ColSpan = 4 Then
                Chart.LegendPosition = dbChart.enumLegendPosition.None
            ElseIf ObjCInfo.ColSpan = 6 Then
                Chart.LegendPosition = dbChart.enumLegendPosition.Bottom
            Else
                Chart.LegendPosition = dbChart.enumLegendPosition.Right
            End If
        End If
        Chart.ChartTitle = Title
        ObjCInfo.Panel = Panel
        ObjCInfo.Chart = Chart
        ' Unlike the span overload, the container heading here is the raw title, not cleaned by
        ' GetFormatedDisplayText.
        ObjCInfo.Title = Title

        LstCharts.Add(ObjCInfo)
    End Sub
    ''' <summary>
    ''' Stats labels get span 0 and no title. GeneratePage adds them straight to the page, so the
    ''' span never reaches the panel choice and the row budget is not touched.
    ''' </summary>
    Public Sub AddLabel(ByVal Label As dbStatsLabel)
        Dim ObjCInfo As New ChartInfo
        Label.IncludeSparklines = IncludeSparklines

        ObjCInfo.Chart = Label
        ObjCInfo.Title = ""
        ObjCInfo.ColSpan = 0

        LstCharts.Add(ObjCInfo)
    End Sub


    ''' <summary>
    ''' Maps a recognised sortable panel to a span and drops it, as AddChart does; any other panel
    ''' is kept with the span left at 4. The dashboard's pivot settings are then copied onto the
    ''' table. GeneratePage adds pivot tables directly to the page, so neither span nor panel
    ''' affects where the table appears.
    ''' </summary>
    Public Sub AddPivotTable(ByVal Table As SyncfusionPivotTable, ByVal Title As String, ByVal Panel As dbObjectBase)
        Dim ObjCInfo As New ChartInfo

        If TypeOf Panel Is dbSortablePanel4Col Then
            ObjCInfo.ColSpan = 4
            Panel = Nothing
        ElseIf TypeOf Panel Is dbSortablePanel8Col Then
            ObjCInfo.ColSpan = 8
            Panel = Nothing
        ElseIf TypeOf Panel Is dbSortablePanelFullWidth Then
            ObjCInfo.ColSpan = 12
            Panel = Nothing
        End If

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
        ObjCInfo.Chart = Table
        ObjCInfo.Title = Title
        ObjCInfo.Panel = Panel
        LstCharts.Add(ObjCInfo)
    End Sub

    ''' <summary>
    ''' Copies the same pivot settings as the panel overload. GeneratePage uses this overload with
    ''' span 12 for its own pivot table.
    ''' </summary>
    Public Sub AddPivotTable(ByVal Table As SyncfusionPivotTable, ByVal Title As String, ByVal ColSpan As Integer)
        Dim ObjCInfo As New ChartInfo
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
        ObjCInfo.Chart = Table
        ObjCInfo.Title = Title
        ObjCInfo.ColSpan = ColSpan
        LstCharts.Add(ObjCInfo)
    End Sub

    ''' <summary>
    ''' The recognised panel types set the span, but the panel itself is not stored on the
    ''' ChartInfo. GeneratePage therefore always picks a template panel from the span, which stays 4
    ''' for any other panel object. No dashboard settings are copied onto pivot charts.
    ''' </summary>
    Public Sub AddPivotChart(ByVal Table As SyncfusionPivotChart, ByVal Title As String, ByVal Panel As dbObjectBase)
        Dim ObjCInfo As New ChartInfo
        If TypeOf Panel Is dbSortablePanel4Col Then
            ObjCInfo.ColSpan = 4
            Panel = Nothing
        ElseIf TypeOf Panel Is dbSortablePanel8Col Then
            ObjCInfo.ColSpan = 8
            Panel = Nothing
        ElseIf TypeOf Panel Is dbSortablePanelFullWidth Then
            ObjCInfo.ColSpan = 12
            Panel = Nothing
        End If
        ObjCInfo.Chart = Table
        ObjCInfo.Title = Title
        LstCharts.Add(ObjCInfo)
    End Sub

    ''' <summary>
    ''' Queues a pivot chart with the caller's span. GeneratePage leaves its data as supplied and
    ''' wraps it in a template panel chosen by this span.
    ''' </summary>
    Public Sub AddPivotChart(ByVal Table As SyncfusionPivotChart, ByVal Title As String, ByVal ColSpan As Integer)
        Dim ObjCInfo As New ChartInfo
        ObjCInfo.Chart = Table
        ObjCInfo.Title = Title
        ObjCInfo.ColSpan = ColSpan
        LstCharts.Add(ObjCInfo)
    End Sub

    ''' <summary>
    ''' Uses the same panel-to-span mapping as the other panel overloads. GeneratePage adds dbTable
    ''' items directly to the page, so the span and any kept panel have no effect there.
    ''' </summary>
    Public Sub AddTable(ByVal Table As dbTable, ByVal Title As String, ByVal Panel As dbObjectBase)
        Dim ObjCInfo As New ChartInfo
        If TypeOf Panel Is dbSortablePanel4Col Then
            ObjCInfo.ColSpan = 4
            Panel = Nothing
        ElseIf TypeOf Panel Is dbSortablePanel8Col Then
            ObjCInfo.ColSpan = 8
            Panel = Nothing
        ElseIf TypeOf Panel Is dbSortablePanelFullWidth Then
            ObjCInfo.ColSpan = 12
            Panel = Nothing
        End If
        ObjCInfo.Chart = Table
        ObjCInfo.Title = Title
        ObjCInfo.Panel = Panel

        LstCharts.Add(ObjCInfo)
    End Sub
    ''' <summary>
    ''' Queues a table with no dashboard settings copied and without touching the row budget.
    ''' </summary>
    Public Sub AddTable(ByVal Table As dbTable, ByVal Title As String, ByVal ColSpan As Int16)
        Dim ObjCInfo As New ChartInfo
        ObjCInfo.Chart = Table
        ObjCInfo.Title = Title

        ObjCInfo.ColSpan = ColSpan
        LstCharts.Add(ObjCInfo)
    End Sub

    ''' <summary>
    ''' Holds one queued item: the object to render, its container heading, its span out of 12, and
    ''' an optional panel that overrides the span-based panel choice in GeneratePage.
    ''' </summary>
    <Serializable()> _
   Public Class ChartInfo
        Public Property Chart As dbChartBase
        Public Property Title As String
        ''' <summary>
        ''' The panel overloads keep this default of 4 when the panel is not a recognised sortable
        ''' type.
        ''' </summary>
        Public Property ColSpan As Int16 = 4
        ''' <summary>
        ''' Left out of binary serialization, so a deserialized item has no panel and GeneratePage
        ''' falls back to its span.
        ''' </summary>
        <NonSerialized()> <Xml.Serialization.XmlIgnore()> _
        Private _Panel As Object
        Public Property Panel As Object
            Get
                Return _Panel
            End Get
            Set(ByVal value As Object)
                _Panel = value
            End Set
        End Property
    End Class

#Region "Data"
    ''' <summary>
    ''' Builds the automatic dashboard from the table alone. Columns of type Int32, Int16, Decimal,
    ''' Double or Single go into DcLabelDic, all others into DcNumericDic, and serial-number columns
    ''' into neither. It then queues, in order: a stats label per DcLabelDic column, one chart
    ''' summing two DcLabelDic columns, charts for pairs of DcNumericDic columns, an optional pivot
    ''' chart, and a chart for every DcNumericDic column against every DcLabelDic column.
    ''' </summary>
    Private Sub Prepare(ByVal DtTable As DataTable)
        Dim DcLabelDic As New Dictionary(Of String, String)
        Dim DcNumericDic As New Dictionary(Of String, String)
        Dim Sql As New StringBuilder
        ' Position in Prepare's chart-type cycle. Every grouping under 15 rows shares it, and
        ' groupings of 20 rows or more share it through the line/column/bar rotation, so each
        ' chart's type depends on the charts made before it.
        Dim ColCount As Int16 = 1
        Dim NextColSize As Int16 = 12
        Dim ChartContainerType As dbStatsLabel.enumStatsLabelContainerType

        ' A separate template manager for this pass. In the final loop its NextContainer supplies
        ' the requested spans, independently of the manager GeneratePage uses for panels.
        Dim dbTemp As New dbTemplateManager(DbTemplate)

        ' Every query names the table in its FROM clause, so a blank name is replaced first.
        If Trim(DtTable.TableName) = "" Then DtTable.TableName = "Data"

        For Each DCol As DataColumn In DtTable.Columns
            ' Serial-number columns are matched case-insensitively against four spellings and
            ' skipped, so they are never summed or grouped on.
            If DCol.ColumnName.ToUpper = "SNO_" OrElse DCol.ColumnName.ToUpper = "S.NO." OrElse DCol.ColumnName.ToUpper = "SNO." OrElse DCol.ColumnName.ToUpper = "SNO" Then
                Continue For
            End If

            If DCol.DataType Is GetType(Int32) OrElse DCol.DataType Is GetType(Int16) OrElse DCol.DataType Is GetType(Int32) OrElse _
                               DCol.DataType Is GetType(Decimal) OrElse DCol.DataType Is GetType(Double) OrElse _
                               DCol.DataType Is GetType(Single) Then
                If Not DcLabelDic.ContainsKey(DCol.ColumnName) Then DcLabelDic.Add(DCol.ColumnName, DCol.ColumnName)
            Else
                If Not DcNumericDic.ContainsKey(DCol.ColumnName) Then DcNumericDic.Add(DCol.ColumnName, DCol.ColumnName)
            End If

        Next

        Dim DtFiltered As DataTable = Nothing
        Dim StatusCount As Integer = 0
        Dim Idx As Int16 = 1
        Dim LabelCounter As Int16 = 0
        Dim SCols As Int16 = 4
        Dim Divider As Int16 = 4
        Dim LabelCount As Integer = DcLabelDic.Count


        ' Divider is how many labels share a row, and ChartContainerType is the matching width.
        ' With 1 to 4 columns, all labels fit one row. With more, both keep their starting values
        ' (4 and the enum's default) until the count left drops to 4 or fewer.
        If Not DoNotPlotLabels Then
            If LabelCount = 1 Then
                ChartContainerType = dbStatsLabel.enumStatsLabelContainerType.FullRow
                Divider = 1
            ElseIf LabelCount = 2 Then
                ChartContainerType = dbStatsLabel.enumStatsLabelContainerType.HalfRow
                Divider = 2
            ElseIf LabelCount = 3 Then
                ChartContainerType = dbStatsLabel.enumStatsLabelContainerType.OneThird
                Divider = 3
            ElseIf LabelCount = 4 Then
                ChartContainerType = dbStatsLabel.enumStatsLabelContainerType.OneFourth
                Divider = 4
            End If

            ' Each label's main value comes from the first row that Consolidate returns for the
            ' column; a column for which it returns no rows gets no label.
            For Each Ky As KeyValuePair(Of String, String) In DcLabelDic
                DtFiltered = DtTable.Consolidate("", Ky.Value)

                If DtFiltered.Rows.Count > 0 Then
                    Dim OLabel As New dbStatsLabel(ChartContainerType)
                    OLabel.FeatureIcon = dbIcons.Common.text

                    If DtFiltered.Rows.Count > 0 Then
                        Sql = New System.Text.StringBuilder
                        ' The label also receives the column's raw values, taken from a query over
                        ' the whole table.
                        Sql.Append("SELECT [" & Ky.Value & "]")
                        Sql.AppendLine(" FROM " & DtTable.TableName)
                        Dim dtVal As DataTable = ExecuteQuery(Sql.ToString, DtTable)
                        OLabel.DataSource = dtVal
                        ' The color is the product Idx * LabelCounter cast to ColorScheme.
                        ' LabelCounter runs 0, 4, 7, 10 and so on up to 28, so the first labels
                        ' get 0, 4, 7, 10. After 28 it becomes 1 and Idx moves from 1 to 2, which
                        ' gives products 2, 8, 14 and so on.
                        OLabel.Color = CType(Idx * LabelCounter, dbStatsLabel.ColorScheme)
                        If LabelCounter = 0 Then
                            LabelCounter = 4
                        Else
                            LabelCounter = LabelCounter + 3
                        End If
                        If Idx > 9 Then Idx = 0
                        If LabelCounter > 29 Then
                            LabelCounter = 1
                            Idx = Idx + 1
                        End If

                        OLabel.MainTitle = GetFormatedDisplayText(Ky.Value)
                        OLabel.MainValue = DtFiltered.Rows(0)(Ky.Value)
                        StatusCount = StatusCount + 1
                        ' Example with six label columns: Divider starts at 4, so after the fourth
                        ' label LabelCount becomes 2 and the fifth and sixth labels are made
                        ' HalfRow. Each label is built before this check, so a new width applies
                        ' from the next label on.
                        If StatusCount = Divider Then
                            LabelCount = LabelCount - Divider
                            If LabelCount = 1 Then
                                ChartContainerType = dbStatsLabel.enumStatsLabelContainerType.FullRow
                                Divider = 1
                            ElseIf LabelCount = 2 Then
                                ChartContainerType = dbStatsLabel.enumStatsLabelContainerType.HalfRow
                                Divider = 2
                            ElseIf LabelCount = 3 Then
                                ChartContainerType = dbStatsLabel.enumStatsLabelContainerType.OneThird
                                Divider = 3
                            ElseIf LabelCount = 4 Then
                                ChartContainerType = dbStatsLabel.enumStatsLabelContainerType.OneFourth
                                Divider = 4
                            End If
                        End If
                        AddLabel(OLabel)
                    End If

                End If
            Next
        End If

        Dim ChartKeysGroup As String = ""
        ' Runs only with at least two DcLabelDic columns and one DcNumericDic column. The first two
        ' are summed per value of the first DcNumericDic column; the first sum becomes a DontPlot
        ' series and the second the plotted values.
        If DcLabelDic.Count > 1 AndAlso DcNumericDic.Count > 0 Then
            Dim xField As String = DcNumericDic.Values.ToList(0)
            Dim SeriesX As String = DcLabelDic.Values.ToList(0)
            Dim SeriesY As String = DcLabelDic.Values.ToList(1)
            Sql = New System.Text.StringBuilder
            ' Each sum is aliased back to its column name so the chart's series can refer to it.
            Sql.Append("SELECT " & ChartKeysGroup & " [" & xField & "], SUM(" & SeriesX & ") As " & SeriesX & ", SUM(" & SeriesY & ") As " & SeriesY)
            Sql.AppendLine(" FROM " & DtTable.TableName)
            Sql.AppendLine(" GROUP BY [" & xField & "] ")
            Sql.AppendLine(" ORDER BY [" & xField & "] ")

            Dim DT As DataTable = ExecuteQuery(Sql.ToString, DtTable)
            ' The chart is queued with no data of its own. GeneratePage later fills it through
            ' SetDataSource from the full table, so this query decides only whether the chart is
            ' added at all.
            If DT.Rows.Count >= 1 Then
                Dim ObjChart As New dbChart
                ObjChart.xAxisFieldName = xField
                ''Record to fetch for series dropdown values
                If RecordsToFetch > 0 Then
                    ObjChart.RecordsToFetch = RecordsToFetch
                    ObjChart.Sort = SeriesX & " Desc "
                End If
                ObjChart.AddSeriesValue(SeriesX, SeriesX, dbChart.SeriesType.DontPlot)
                ObjChart.AddSeriesValue(SeriesY, SeriesY, dbChart.SeriesType.Values)
                ObjChart.LegendPosition = dbChart.enumLegendPosition.Bottom
                ' The requested span is 6, not 4, so AddChart skips the row-count resizing and
                ' only NextContainer adjusts it.
                AddChart(ObjChart, xField & " Wise " & SeriesX & "/" & SeriesY, 6)
            End If

        End If

        Dim LstQueue As New List(Of dbChart)
        ' Pairs DcNumericDic columns in order. Each pass removes the first two, groups by both,
        ' and sums the first DcLabelDic column, charting the first column as the x axis with the
        ' second as a DontPlot series. With an odd count the last column is left unpaired here; it
        ' is still charted in the final loop, which walks the table's columns rather than this
        ' dictionary.
        If (DcNumericDic.Count > 1 AndAlso DcLabelDic.Count > 0) Then

            Dim HasOddCase As Boolean = False
            ' Example: five columns give 5 Mod 4 = 1, so the first pair's chart asks for the full
            ' 12 and the second for 6. With four columns, both ask for 6.
            If DcNumericDic.Count Mod 4 <> 0 Then
                HasOddCase = True
            End If
            NextColSize = 12

            While DcNumericDic.Count > 1
                Dim XField As String = DcNumericDic.Values.ToList(0)
                Dim SeriesY As String = DcNumericDic.Values.ToList(1)

                DcNumericDic.Remove(XField)
                DcNumericDic.Remove(SeriesY)

                Dim SeriesX1 As String = DcLabelDic.Values.ToList(0)
                Sql = New System.Text.StringBuilder
                Sql.Append("SELECT " & ChartKeysGroup & " [" & XField & "],[" & SeriesY & "], SUM(" & SeriesX1 & ") As " & SeriesX1)
                Sql.AppendLine(" FROM " & DtTable.TableName)
                Sql.AppendLine(" GROUP BY [" & XField & "],[" & SeriesY & "] ")
                Sql.AppendLine(" ORDER BY [" & XField & "],[" & SeriesY & "] ")

                ' As with the earlier chart, this result only decides whether the chart is added;
                ' SetDataSource builds its data later.
                Dim DT As DataTable = ExecuteQuery(Sql.ToString, DtTable)
                If DT.Rows.Count >= 1 Then
                    Dim ObjChart As New dbChart
                    If RecordsToFetch > 0 Then
                        ObjChart.RecordsToFetch = RecordsToFetch
                        ' Keeps the groups ordered by the x column first, then by the largest
                        ' sums.
                        ObjChart.Sort = XField & ", " & SeriesX1 & " Desc "
                    End If
                    ObjChart.xAxisFieldName = XField
                    ObjChart.yAxisFieldName = SeriesX1
                    ObjChart.LegendPosition = dbChart.enumLegendPosition.Right
                    ObjChart.AddSeries(SeriesY, SeriesY, dbChart.SeriesType.DontPlot)
                    If HasOddCase Then
                        AddChart(ObjChart, If(RecordsToFetch > 0, "Top " & RecordsToFetch & " ", "") & XField & " + " & SeriesY, 12)
                        HasOddCase = False
                    Else
                        AddChart(ObjChart, If(RecordsToFetch > 0, "Top " & RecordsToFetch & " ", "") & XField & " + " & SeriesY, 6)
                    End If

                End If
            End While
        End If

        ' This chart carries the full table as its data. GeneratePage's SetDataSource therefore
        ' only infers its axes, and re-queries it only when RecordsToFetch is positive.
        If AddPivotChartInDB Then
            Dim ObjChart As New dbChart
            ObjChart.ChartType = dbChart.dbChartType.PivotChart
            ObjChart.PivotChartType = dbChart.dbPivotChartType.AreaStacked
            ObjChart.DataSource = DtTable
            AddChart(ObjChart, "Drill Down Chart", 12)
        End If

        Idx = 1
        ' For each column outside DcLabelDic and each DcLabelDic column, groups by the former and
        ' sums the latter. The number of groups picks the kind of chart.
        For Each DCol As DataColumn In DtTable.Columns
            If DcLabelDic.ContainsKey(DCol.ColumnName) Then
                Continue For
            End If
            If DCol.ColumnName.ToUpper = "SNO_" OrElse DCol.ColumnName.ToUpper = "S.NO." OrElse DCol.ColumnName.ToUpper = "SNO." OrElse DCol.ColumnName.ToUpper = "SNO" Then
                Continue For
            End If
            For Each Ky As KeyValuePair(Of String, String) In DcLabelDic

                Sql = New System.Text.StringBuilder
                Sql.Append("SELECT " & ChartKeysGroup & " [" & DCol.ColumnName & "], SUM(" & Ky.Value & ") As " & Ky.Value)
                Sql.AppendLine(" FROM " & DtTable.TableName)
                Sql.AppendLine(" GROUP BY [" & DCol.ColumnName & "] ")
                Sql.AppendLine(" ORDER BY [" & DCol.ColumnName & "] ")
                Dim DataSourceTemp As DataTable = ExecuteQuery(Sql.ToString, DtTable)
                ' A grouping with exactly one row, or with none, is skipped.
                If DataSourceTemp.Rows.Count = 1 Then

                Else
                    If DataSourceTemp.Rows.Count > 0 Then
                        ' OChart is typed Object, so its property sets and the AddChart call are
                        ' resolved at run time against whatever object the template returns.
                        If UseChartTypesFromTemplate Then
                            Dim OChart As Object = dbTemp.GetChartObjectAdv(DataSourceTemp)
                            OChart.DataSource = DataSourceTemp
                            If RecordsToFetch > 0 Then
                                OChart.RecordsToFetch = RecordsToFetch
                                OChart.Sort = Ky.Value & " Desc "
                            End If
                            ' The requested span comes from dbTemp.NextContainer. Because the data
                            ' is already set, a span of 4 is resized by row count inside AddChart
                            ' before this class's own NextContainer refits it.
                            Me.AddChart(OChart, If(RecordsToFetch > 0, "Top " & RecordsToFetch & " ", "") & GetFormatedDisplayText(DCol.ColumnName & " Wise " & Ky.Value), dbTemp.NextContainer)
                            ColCount = 2
                            NextColSize = NextColSize - 4
                            If NextColSize < 4 Then
                                NextColSize = 12
                            End If
                        ElseIf DataSourceTemp.Rows.Count < 15 Then
                            If ColCount = 1 Then
                                Dim OChart As New dbChart
                                OChart.ChartType = dbChart.dbChartType.Donut
                                OChart.PlotAsDonought = True
                                OChart.ShowLabel = True
                                OChart.ShowLabelsAsPercent = True
                                OChart.DataSource = DataSourceTemp
                                If RecordsToFetch > 0 Then
                                    OChart.RecordsToFetch = RecordsToFetch
                                    OChart.Sort = Ky.Value & " Desc "
                                End If
                                Me.AddChart(OChart, If(RecordsToFetch > 0, "Top " & RecordsToFetch & " ", "") & GetFormatedDisplayText(DCol.ColumnName & " Wise " & Ky.Value), dbTemp.NextContainer)
                                ColCount = 2
                                NextColSize = NextColSize - 4
                                If NextColSize < 4 Then
                                    NextColSize = 12
                                End If

                            ElseIf ColCount = 2 OrElse ColCount = 6 OrElse ColCount = 7 Then
                                Dim OChart As New dbChart
                                If ColCount = 2 Then
                                    'Bar
                                    OChart.ChartType = dbChart.dbChartType.MSBar
                                    ColCount = 3
                                ElseIf ColCount = 6 Then
                                    'Pie 
                                    OChart.ChartType = dbChart.dbChartType.MSPie
                                    ColCount = 7
                                ElseIf ColCount = 7 Then
                                    'Column
                                    OChart.ChartType = dbChart.dbChartType.MSColumn
                                    ColCount = 1
                                End If

                                OChart.DataSource = DataSourceTemp
                                If RecordsToFetch > 0 Then
                                    OChart.RecordsToFetch = RecordsToFetch
                                    OChart.Sort = Ky.Value & " Desc "
                                End If
                                Me.AddChart(OChart, If(RecordsToFetch > 0, "Top " & RecordsToFetch & " ", "") & GetFormatedDisplayText(DCol.ColumnName & " Wise " & Ky.Value), dbTemp.NextContainer)
                            ElseIf ColCount = 3 Then
                                Dim OChart As New dbChart
                                OChart.ChartType = dbChart.dbChartType.MSDoughnut
                                OChart.PlotAsDonought = False
                                OChart.ShowLabel = True
                                OChart.LegendPosition = dbChart.enumLegendPosition.None
                                OChart.ShowLabelsAsPercent = True
                                OChart.DataSource = DataSourceTemp
                                If RecordsToFetch > 0 Then
                                    OChart.RecordsToFetch = RecordsToFetch
                                    OChart.Sort = Ky.Value & " Desc "
                                End If
                                Me.AddChart(OChart, If(RecordsToFetch > 0, "Top " & RecordsToFetch & " ", "") & GetFormatedDisplayText(DCol.ColumnName & " Wise " & Ky.Value), dbTemp.NextContainer)

                                ColCount = 4
                                NextColSize = NextColSize - 4
                                If NextColSize < 4 Then
                                    NextColSize = 12
                                End If
                            ElseIf ColCount = 4 Then
                                Dim OChart As New dbChart
                                OChart.ChartType = dbChart.dbChartType.MSFunnel
                                OChart.ShowLabel = True
                                OChart.ShowLabelsAsPercent = True
                                OChart.LegendPosition = dbChart.enumLegendPosition.None
                                OChart.DataSource = DataSourceTemp
                                If RecordsToFetch > 0 Then
                                    OChart.RecordsToFetch = RecordsToFetch
                                    OChart.Sort = Ky.Value & " Desc "
                                End If
                                Me.AddChart(OChart, If(RecordsToFetch > 0, "Top " & RecordsToFetch & " ", "") & GetFormatedDisplayText(DCol.ColumnName & " Wise " & Ky.Value), dbTemp.NextContainer)

                                ColCount = 5
                                NextColSize = NextColSize - 4
                                If NextColSize < 4 Then
                                    NextColSize = 12
                                End If
                            ElseIf ColCount = 5 Then
                                Dim OChart As New dbChart
                                OChart.ChartType = dbChart.dbChartType.Pyramid
                                OChart.ShowLabel = True
                                OChart.ShowLabelsAsPercent = True
                                OChart.LegendPosition = dbChart.enumLegendPosition.None
                                OChart.DataSource = DataSourceTemp
                                If RecordsToFetch > 0 Then
                                    OChart.RecordsToFetch = RecordsToFetch
                                    OChart.Sort = Ky.Value & " Desc "
                                End If
                                Me.AddChart(OChart, If(RecordsToFetch > 0, "Top " & RecordsToFetch & " ", "") & GetFormatedDisplayText(DCol.ColumnName & " Wise " & Ky.Value), dbTemp.NextContainer)
                                ColCount = 6
                                NextColSize = NextColSize - 4
                                If NextColSize < 4 Then
                                    NextColSize = 12
                                End If
                            End If
                        ElseIf DataSourceTemp.Rows.Count < 20 Then
                            Dim OChart As New dbChart
                            OChart.ChartType = dbChart.dbChartType.MSFunnel
                            OChart.LegendPosition = dbChart.enumLegendPosition.None
                            OChart.DataSource = DataSourceTemp
                            If RecordsToFetch > 0 Then
                                OChart.RecordsToFetch = RecordsToFetch
                                OChart.Sort = Ky.Value & " Desc "
                            End If
                            Me.AddChart(OChart, If(RecordsToFetch > 0, "Top " & RecordsToFetch & " ", "") & GetFormatedDisplayText(DCol.ColumnName & " Wise " & Ky.Value), dbTemp.NextContainer)
                        Else
                            If PlotTables Then
                                Dim OChart As New dbChart
                                OChart.ChartType = dbChart.dbChartType.Table
                                OChart.DataSource = DataSourceTemp
                                Me.AddChart(OChart, If(RecordsToFetch > 0, "Top " & RecordsToFetch & " ", "") & GetFormatedDisplayText(DCol.ColumnName & " Wise " & Ky.Value), 12)
                            Else
                                Dim OChart As New dbChart
                                If ColCount = 6 Then
                                    OChart.ChartType = dbChart.dbChartType.MSColumn
                                    ColCount = 7
                                ElseIf ColCount = 7 Then
                                    OChart.ChartType = dbChart.dbChartType.MSBar
                                    ColCount = 1
                                Else
                                    OChart.ChartType = dbChart.dbChartType.MSLine
                                    ColCount = 6
                                End If
                                OChart.DataSource = DataSourceTemp
                                If RecordsToFetch > 0 Then
                                    OChart.RecordsToFetch = RecordsToFetch
                                    OChart.Sort = Ky.Value & " Desc "
                                    ' With RecordsToFetch set, a fixed 6 is requested instead of
                                    ' the template's span.
                                    Me.AddChart(OChart, If(RecordsToFetch > 0, "Top " & RecordsToFetch & " ", "") & GetFormatedDisplayText(DCol.ColumnName & " Wise " & Ky.Value), 6)
                                Else
                                    Me.AddChart(OChart, If(RecordsToFetch > 0, "Top " & RecordsToFetch & " ", "") & GetFormatedDisplayText(DCol.ColumnName & " Wise " & Ky.Value), dbTemp.NextContainer)
                                End If
                            End If
                        End If

                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Raises Status synchronously, so each handler runs before page building continues.
    ''' </summary>
    Private Sub UpdateStatus(ByVal Status As String)
        RaiseEvent Status(Status)
    End Sub

#End Region

    ''' <summary>
    ''' GeneratePage
    ''' </summary>
    ''' <param name="DtTable">DataTable  which is used to create the page.</param>
    ''' <returns>Returns dbPage Object</returns>
    ''' <remarks></remarks>
    Public Function GeneratePage(ByVal DtTable As DataTable) As dbPage
        ' Same as asking for a page without a pivot table.
        Return GeneratePage(DtTable, False)
    End Function
    ''' <summary>
    ''' GeneratePage
    ''' </summary>
    ''' <param name="DtTable">DataTable  which is used to create the page.</param>
    ''' <param name="PivotTable">Flag to get the page as PivotTable.</param>
    ''' <returns>Returns dbPage Object</returns>
    ''' <remarks></remarks>
    Public Function GeneratePage(ByVal DtTable As DataTable, ByVal PivotTable As Boolean) As dbPage
        UpdateStatus("Preparing to generate dashboard...")
        Dim Page As New dbPage
        If Trim(VarTitle) = "" Then
            Page.Header = "Dashboard"
        Else
            Page.Header = VarTitle
            Page.HeaderDesc = VarSubTitle
        End If
        ' The pivot table is queued before the emptiness check below. Asking for one therefore
        ' makes LstCharts non-empty and skips Prepare, so the page holds the pivot table plus
        ' anything added earlier.
        If PivotTable Then
            UpdateStatus("Generating Pivot Table...")
            Dim ObjPTGrid As New SyncfusionPivotTable
            ObjPTGrid.DataSource = DtTable
            Dim OContainer As New dbContainer("Pivot Table")
            OContainer.Add(ObjPTGrid)
            Me.AddPivotTable(ObjPTGrid, "Pivot Table", 12)
            Page.IsPivotTable = True
        End If
        UpdateStatus("Preparing to generate dashboard...")
        'Prepare "Charts"
        If LstCharts.Count = 0 Then
            If Not DtTable Is Nothing Then
                UpdateStatus("Preparing Datasource...")
                Prepare(DtTable)
            End If
        End If

        UpdateStatus("Creating Dashboard...")
        ' A fresh template manager for each call hands out the panels for span-based layout.
        Dim Temp As New dbTemplateManager(DbTemplate)
        Dim Idx As Integer = 1
        For Each Objc As ChartInfo In LstCharts
            Try
                UpdateStatus("Adding charts..." & Idx & " Of " & LstCharts.Count)

                ' Labels, tables and pivot tables go straight onto the page, with no container or
                ' panel.
                If TypeOf Objc.Chart Is dbStatsLabel Then
                    Page.Add(Objc.Chart)
                ElseIf TypeOf Objc.Chart Is dbTable Then
                    Page.Add(Objc.Chart)
                ElseIf TypeOf Objc.Chart Is SyncfusionPivotTable Then
                    Page.Add(Objc.Chart)
                Else
                    ' Pivot charts keep their data as supplied. Other charts without data are
                    ' built from the full table; charts that have data keep it, though
                    ' SetDataSource may still infer their axes and re-query them for
                    ' RecordsToFetch.
                    If Not TypeOf Objc.Chart Is SyncfusionPivotChart Then
                        If Objc.Chart.DataSource Is Nothing Then
                            If Not DtTable Is Nothing Then
                                Me.SetDataSource(Objc.Chart, DtTable, False)
                            End If
                        Else
                            Me.SetDataSource(Objc.Chart, Objc.Chart.DataSource, True)
                        End If
                        ' Checked after SetDataSource, so the count is of the grouped rows. Charts
                        ' with more than 15 have their labels rotated.
                        If Objc.Chart.DataSource.Rows.Count > 15 Then
                            Objc.Chart.LabelRotation = 45
                        End If
                    End If
                    Dim Container As dbContainer = Nothing
                    ' A blank title puts the chart straight into the panel, without a heading
                    ' container.
                    If Not Trim(Objc.Title) = "" Then
                        Container = New dbContainer(Objc.Title)
                    End If
                    'Change the panel size based on the container type
                    Dim Panel As Object = Objc.Panel
                    ' A panel kept from an Add call takes precedence. Otherwise the span picks a
                    ' panel type, and any span other than 6, 8 or 12 falls back to four columns.
                    If Panel Is Nothing Then
                        Select Case Objc.ColSpan
                            Case 4
                                Panel = Temp.NextContainer(dbTemplateManager.dbPanelType.Panel4Cols)
                            Case 6
                                Panel = Temp.NextContainer(dbTemplateManager.dbPanelType.Panel6Cols)
                            Case 8
                                Panel = Temp.NextContainer(dbTemplateManager.dbPanelType.Panel8Cols)
                            Case 12
                                Panel = Temp.NextContainer(dbTemplateManager.dbPanelType.PanelFullWidth)
                            Case Else
                                Panel = Temp.NextContainer(dbTemplateManager.dbPanelType.Panel4Cols)
                        End Select


                    End If
                    If Not Panel Is Nothing Then
                        'Add the container to the page
                        If Container Is Nothing Then
                            ' Panel is typed Object, so Add is resolved at run time on whatever
                            ' panel the template manager or the caller supplied.
                            Panel.Add(Objc.Chart)
                            Page.Add(Panel)
                        Else
                            Container.Add(Objc.Chart)
                            Panel.Add(Container)
                            Page.Add(Panel)
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try
            Idx = Idx + 1
        Next

        Return Page
    End Function
    ''' <summary>
    ''' Columns still free in the row being filled, out of 12. Only NextContainer changes it, and
    ''' every AddChart call on this instance shares it, including calls made during earlier
    ''' GeneratePage runs.
    ''' </summary>
    Dim VarNextContainer As Integer = 12
    ''' <summary>
    ''' Fits a requested span into the current row and returns the span to use. A request at least
    ''' as wide as what is left gets exactly the remainder and starts a new row: with 8 left, a
    ''' request for 12 returns 8. An exact fit, such as 4 with 4 left, also returns 4 and resets the
    ''' row to 12.
    ''' </summary>
    Private Function NextContainer(ByVal ColSpan As Int16) As Int16
        If ColSpan < VarNextContainer Then
            ' When remaining minus requested is between 1 and 3, the request is widened to
            ' the whole remainder. Example: with 6 left, a request for 4 gives 6 - 4 = 2, so 6
            ' is returned and the row closes. With 8 left, a request for 4 gives 4, so 4 is
            ' returned and 4 are left.
            If (VarNextContainer - ColSpan) < 4 AndAlso (VarNextContainer - ColSpan) > 0 Then

                Dim RetVal As Integer = VarNextContainer
                VarNextContainer = 12
                Return CType(RetVal, Int16)
            Else
                VarNextContainer = VarNextContainer - ColSpan
                Return ColSpan
            End If
        Else
            Dim RetVal As Integer = VarNextContainer
            VarNextContainer = 12
            Return CType(RetVal, Int16)
        End If

    End Function

    ''' <summary>
    ''' Replaces a chart's data with a grouped, summed query over DtTable. When the chart has no
    ''' series or axes, it first infers them. Here numeric columns (Int32, Int16, Decimal, Double)
    ''' go into DcNumericDic and others into DcLabelDic, the reverse of Prepare's use of these
    ''' names. The x axis is the first DcLabelDic column, the y axis the first DcNumericDic column,
    ''' and a second DcLabelDic column becomes a DontPlot series.
    ''' </summary>
    Private Sub SetDataSource(ByVal Chart As dbChart, ByVal DtTable As DataTable, ByVal SetSeriesTypeOnly As Boolean)
        ' The queries below name the table in FROM, so a blank name is filled in first.
        If DtTable.TableName = "" Then
            DtTable.TableName = "dtMain"
        End If

        Dim Sql As System.Text.StringBuilder
        Sql = New System.Text.StringBuilder

        Dim DcLabelDic As New Dictionary(Of String, String)
        Dim DcNumericDic As New Dictionary(Of String, String)
        ' Axes and series already set by the caller or by Prepare are kept as they are.
        If (Chart.SeriesDef.Count = 0 AndAlso Trim(Chart.xAxisFieldName) = "" AndAlso Trim(Chart.yAxisFieldName) = "") Then
            For Each DCol As DataColumn In DtTable.Columns
                If DCol.ColumnName.ToUpper = "SNO_" OrElse DCol.ColumnName.ToUpper = "S.NO." OrElse DCol.ColumnName.ToUpper = "SNO." OrElse DCol.ColumnName.ToUpper = "SNO" Then
                    Continue For
                End If

                If DCol.DataType Is GetType(Int32) OrElse DCol.DataType Is GetType(Int16) OrElse DCol.DataType Is GetType(Int32) OrElse _
                 DCol.DataType Is GetType(Decimal) OrElse DCol.DataType Is GetType(Double) OrElse _
                 DCol.DataType Is GetType(Int16) Then
                    If Not DcNumericDic.ContainsKey(DCol.ColumnName) Then DcNumericDic.Add(DCol.ColumnName, DCol.ColumnName)
                Else
                    If Not DcLabelDic.ContainsKey(DCol.ColumnName) Then DcLabelDic.Add(DCol.ColumnName, DCol.ColumnName)
                End If
            Next
            If DcLabelDic.Count = 1 AndAlso DcNumericDic.Count = 1 Then
                Chart.xAxisFieldName = DcLabelDic.Values(0)
                Chart.yAxisFieldName = DcNumericDic.Values(0)
            ElseIf DcNumericDic.Count = 1 AndAlso DcLabelDic.Count > 1 Then
                Chart.xAxisFieldName = DcLabelDic.Values(0)
                Chart.yAxisFieldName = DcNumericDic.Values(0)
                Chart.AddSeries(DcLabelDic.Values(1), dbChart.SeriesType.DontPlot)
            ElseIf DcNumericDic.Count > 1 Then
                Chart.xAxisFieldName = DcLabelDic.Values(0)
                Chart.yAxisFieldName = DcNumericDic.Values(0)
                If DcLabelDic.Count > 1 Then Chart.AddSeries(DcLabelDic.Values(1), dbChart.SeriesType.DontPlot)
            End If
        End If

        Dim StrTop As String = ""
        ' With SetSeriesTypeOnly True, the existing data is kept unless RecordsToFetch asks for a
        ' TOP N cut. For example, a Prepare chart with RecordsToFetch 5 is re-queried from its own
        ' grouped table with TOP 5 and its descending sort, which keeps the five largest sums.
        If SetSeriesTypeOnly = False OrElse Chart.RecordsToFetch > 0 Then
            If Chart.RecordsToFetch > 0 Then
                StrTop = " Top " & Chart.RecordsToFetch
            End If

            If Chart.SeriesDef.Count > 0 Then
                ' For value series, the query has one SUM column per series definition, each named
                ' after its field and grouped by x; the yAxis column is a constant.
                If Chart.IsValueSeries Then
                    If Chart.RecordsToFetch > 0 Then
                        StrTop = " Top " & Chart.RecordsToFetch
                    End If
                    Sql.Append("SELECT " & StrTop & " [" & Chart.xAxisFieldName & "] As [" & Chart.xAxisFieldName & "], '' As yAxis ")
                    For i As Integer = 0 To Chart.SeriesDef.Count - 1
                        Sql.AppendLine(", SUM(" & Chart.SeriesDef(i).FieldName & ") As [" & Chart.SeriesDef(i).FieldName & "] ")
                    Next

                    Sql.AppendLine(" FROM " & DtTable.TableName)
                    Sql.AppendLine(" GROUP BY [" & Chart.xAxisFieldName & "] ")
                    ' A chart's Sort replaces the default ordering by x.
                    If Trim(Chart.Sort) <> "" Then
                        Sql.AppendLine(" ORDER BY " & Chart.Sort)
                    Else
                        Sql.AppendLine(" ORDER BY [" & Chart.xAxisFieldName & "] ")
                    End If
                    Chart.DataSource = ExecuteQuery(Sql.ToString, DtTable)

                Else
                    ' Otherwise the first series field becomes a grouping column beside x, so each
                    ' x value gives one row per series value, with y summed within that row.
                    Sql.Append("SELECT " & StrTop & " [" & Chart.xAxisFieldName & "] As " & Chart.xAxisFieldName)
                    Sql.AppendLine(", " & Chart.SeriesDef(0).FieldName & " As " & Chart.SeriesDef(0).FieldName)
                    Sql.AppendLine(", SUM(" & Chart.yAxisFieldName & ") As " & Chart.yAxisFieldName)
                    Sql.AppendLine(" FROM " & DtTable.TableName)
                    Sql.AppendLine(" GROUP BY [" & Chart.xAxisFieldName & "] ")
                    Sql.AppendLine(",  [" & Chart.SeriesDef(0).FieldName & "]  ")

                    If Trim(Chart.Sort) <> "" Then
                        Sql.AppendLine(" ORDER BY " & Chart.Sort)
                    Else
                        Sql.AppendLine(" ORDER BY [" & Chart.xAxisFieldName & "] ")
                    End If
                    Chart.DataSource = ExecuteQuery(Sql.ToString, DtTable)
                End If

            Else
                ' With no series, the result is one row per x value with y summed.
                Sql.Append("SELECT " & StrTop & " [" & Chart.xAxisFieldName & "] As " & Chart.xAxisFieldName)
                Sql.AppendLine(", SUM(" & Chart.yAxisFieldName & ") As " & Chart.yAxisFieldName)
                Sql.AppendLine(" FROM " & DtTable.TableName)
                Sql.AppendLine(" GROUP BY [" & Chart.xAxisFieldName & "] ")

                If Trim(Chart.Sort) <> "" Then
                    Sql.AppendLine(" ORDER BY " & Chart.Sort)
                Else
                    Sql.AppendLine(" ORDER BY [" & Chart.xAxisFieldName & "] ")
                End If
                Chart.DataSource = ExecuteQuery(Sql.ToString, DtTable)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Runs the query text against the in-memory DtTable through DsCommand and disposes the command
    ''' once the result is returned. The queries built in this class name DtTable by its TableName
    ''' in their FROM clause.
    ''' </summary>
    Private Function ExecuteQuery(ByVal Query As String, ByVal DtTable As DataTable) As DataTable
        Using DsCmd As New DsCommand
            Return DsCmd.ExecuteDatable(Query, DtTable)
        End Using
    End Function
    ''' <summary>
    ''' Turns a column name into display text. Example: "order_total-(net)" becomes "order total
    ''' net" after the replacements, then "Order Total Net" after ProperCase.
    ''' </summary>
    Private Function GetFormatedDisplayText(ByVal Value As String) As String
        Value = Replace(Value, "_", " ", , , CompareMethod.Text)
        Value = Replace(Value, "-", " ", , , CompareMethod.Text)
        Value = Replace(Value, "[", "", , , CompareMethod.Text)
        Value = Replace(Value, "]", "", , , CompareMethod.Text)
        Value = Replace(Value, "<", "", , , CompareMethod.Text)
        Value = Replace(Value, ">", "", , , CompareMethod.Text)
        Value = Replace(Value, "(", "", , , CompareMethod.Text)
        Value = Replace(Value, ")", "", , , CompareMethod.Text)
        ' ProperCase capitalises the first letter of each word and lowers the rest, so "TOTAL
        ' SALES" becomes "Total Sales".
        Value = StrConv(Value, VbStrConv.ProperCase)
        Return Value
    End Function

    Private ChartKeys As New Dictionary(Of String, String)

#Region "Properties"
    ''' <summary>
    ''' The chart settings here are copied onto each chart by the AddChart overloads at add time, so
    ''' changing them later does not affect charts already queued.
    ''' </summary>
    Public Property EnableZooming As Boolean
    Public Property EnableCrossHair As Boolean
    Public Property Enable3D As Boolean
    Public Property ObjectCount As Integer
    ''' <summary>
    ''' Copied onto charts in AddChart and onto grids in AddGrid.
    ''' </summary>
    Public Property ChartTheme As String = "flat-azure"
    Public Property PageTemplate As String = ""
    ''' <summary>
    ''' The pivot settings from here through PivotTheme and PivotAppearance are copied by both
    ''' AddPivotTable overloads, again only at add time; FrozeRowHeader and FrozeColumnHeader map to
    ''' the table's FrozenRowHeader and FrozenColHeader.
    ''' </summary>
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
    Public Property LoadChartOnStartupDateRangeIndex As Int32
    Public Property LoadTableOnStartupDateRangeIndex As Int32
    Public Property ChartFromDate As String
    Public Property ChartToDate As String
    Public Property TableFromDate As String
    Public Property TableToDate As String

    ''' <summary>
    ''' Copied onto each stats label in AddLabel.
    ''' </summary>
    Public Property IncludeSparklines As Boolean = False
    ''' <summary>
    ''' Copied onto each chart's ShowPieLabels in the AddChart overloads.
    ''' </summary>
    Public Property ShowDataLabelsInPieChart As Boolean = False
    Public Property DashboardObjectDefinition As String = "column,pie,line,area,funnel,semipie"
    ''' <summary>
    ''' At the default Height400, AddChart keeps small automatic charts (under 10 rows) at span 4;
    ''' Height500, Height325 or Height200 widen them to 6.
    ''' </summary>
    Public Property ChartHeight As dbChart.enumChartHeight = dbChart.enumChartHeight.Height400

    Private VarChartQueue As New Queue(Of dbChart.dbChartType)
    Private Sub UpdateChartType(ByVal ParaChartInfo As ChartInfo)
        If VarChartQueue.Count = 0 Then
            Dim ArrStr As String() = Split(DashboardObjectDefinition, ",")
        End If
    End Sub

#End Region
#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
    End Sub
#End Region

    ''' <summary>
    ''' Raised only through UpdateStatus, carrying GeneratePage's progress text, for example "Adding
    ''' charts...2 Of 5".
    ''' </summary>
    Public Event Status(ByVal Status As String)

    Public Event Progress(ByVal Max As Integer, ByVal Value As Integer)
End Class
