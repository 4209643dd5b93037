' A settings form that loads, edits and saves one user's dashboard options for one report, keyed
' on the current user code and PropRptCode in QV_Rpt_Access. The options are held in a
' LogicDashboard object, stored as JSON (via JavaScriptSerializer) in the Adv_DB_Settings column,
' next to two startup flags and an optional custom title. On Load the controls get defaults, the
' chart-height list is filled, and then RetrieveConfig replaces those defaults with whatever is
' stored. Saving copies the controls back into the same LogicDashboard instance and upserts the
' row inside a transaction, so stored properties the form never touches are written back
' unchanged. Picking index 5 in either date-range combo shows that section's from/to date boxes.
Imports Logic.NET.HTMLDashboards
Imports Logic.NET.HTMLDashboardObjects
Imports Logic.NET.LogicCommDll
Imports LogicADONET
Imports Logic.NET.Win.Base
Imports System.Web.Script.Serialization

Public Class ClassUIDBSettings
    Inherits LogicGlobalFormWrapper
    ''' <summary>
    ''' The options being edited. Load creates a default instance, RetrieveConfig swaps in the
    ''' deserialized stored one, and btnSave_Click fills and serializes whichever instance is
    ''' current at that time.
    ''' </summary>
    Dim ClsLogicDashboard As LogicDashboard
    ''' <summary>
    ''' The report's name from Rpt_Cfg. Saving compares the trimmed title box against it, so an
    ''' unchanged title is stored as an empty ReportTitle. RetrieveConfig reads an empty ReportTitle
    ''' as "show this name".
    ''' </summary>
    Dim VarReportName As String = ""
    Sub New(ByVal ParaClsGlobalBase As LogicCommDll.ClassGlobalBase)

        MyBase.New(ParaClsGlobalBase)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The report key used by every query here and written as ReportCode on a new row. It must be
    ''' set before the form loads, because Load calls RetrieveConfig.
    ''' </summary>
    Private m_RptCode As Integer
    ''' <summary>
    ''' ScriptIgnore keeps this property out of any JavaScriptSerializer output of the form object.
    ''' </summary>
    <System.Web.Script.Serialization.ScriptIgnoreAttribute()> _
    Public Property PropRptCode() As Integer
        Get
            Return m_RptCode
        End Get
        Set(ByVal value As Integer)
            m_RptCode = value
        End Set
    End Property


    <System.Web.Script.Serialization.ScriptIgnoreAttribute()> _
    Public Property PropLogicDashboard() As LogicDashboard
        Get
            Return ClsLogicDashboard
        End Get
        Set(ByVal value As LogicDashboard)
            ClsLogicDashboard = value
        End Set
    End Property

    ''' <summary>
    ''' Shows or hides the four custom-range chart date controls together. Load hides them, and the
    ''' charts date-range handler shows them only for index 5.
    ''' </summary>
    Public WriteOnly Property PropSetVisibilityForCharts() As Boolean
        Set(ByVal value As Boolean)
            lblSelectDateRangeCharts.Visible = value
            lblToChart.Visible = value
            txtFromDateChart.Visible = value
            txtToDateChart.Visible = value
        End Set
    End Property


    ''' <summary>
    ''' The table/pivot counterpart of PropSetVisibilityForCharts, driven by cmbDateRangePivot.
    ''' </summary>
    Public WriteOnly Property PropSetVisibilityForTables() As Boolean
        Set(ByVal value As Boolean)
            lblSelectDateRangeTable.Visible = value
            lblToTable.Visible = value
            txtFromDateTable.Visible = value
            txtToDateTable.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Order matters here: defaults first, then the chart-height items, then RetrieveConfig. Stored
    ''' values can only be applied to combo items that already exist, and any part RetrieveConfig
    ''' skips keeps these defaults.
    ''' </summary>
    Private Sub ClassUIDBSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ClsLogicDashboard = New LogicDashboard
        ' Checks every pivot option except items 5, 6 and 7. In the load and save loops those map
        ' to HideRowGrandTotal, HideColGrandTotal and GroupByDateInPivotTable.
        For VarLoopCount = 0 To lstBoxPivotOptions.Items.Count - 1
            If VarLoopCount <> 5 And VarLoopCount <> 6 And VarLoopCount <> 7 Then
                lstBoxPivotOptions.SetItemChecked(VarLoopCount, True)
            End If
        Next
        cmbPivotAppearance.SelectedIndex = 0
        cmbPivotTemplate.SelectedIndex = 0
        cmbPivotTheme.SelectedIndex = 0
        cmbTemplate.SelectedIndex = 0
        cmbThemes.SelectedIndex = 0
        cmbDateRangeCharts.SelectedIndex = 0
        cmbDateRangePivot.SelectedIndex = 0
        ' Setting the date-range indexes to 0 above already fires the handlers that hide these
        ' boxes; these lines hide them explicitly as well.
        PropSetVisibilityForCharts = False
        PropSetVisibilityForTables = False
        ' The items are the enum member names. RetrieveConfig matches ChartHeight.ToString against
        ' them and save parses the text back with Enum.Parse, so the item text must stay exactly
        ' the enum names.
        For Each VarChartHeight As dbChartBase.enumChartHeight In [Enum].GetValues(GetType(dbChartBase.enumChartHeight))
            cmbChartHeight.Items.Add(VarChartHeight.ToString)
        Next
        ' The default height is the second enum member in declaration order.
        cmbChartHeight.SelectedIndex = 1
        RetrieveConfig()
    End Sub

    ''' <summary>
    ''' Ticks both startup boxes when any access row exists for this user and report, without
    ''' reading the row's stored values.
    ''' </summary>
    Private Sub GetStartupInfo()
        Dim ORSReportAccess As New LogicADONET.LogicDataSet

        ORSReportAccess.OpenRecordset("SELECT * FROM QV_Rpt_Access Where UserCode = " & Me.ClsLogicGlobal.User_Code & " AND ReportCode = " & PropRptCode, LogicADONET.LogicDataSetOpenType.adOpenStatic, DbLogicDb)
        If ORSReportAccess.RecordCount > 0 Then
            chkLoadChartOnStartup.Checked = True
            chkLoadPivotOnStartup.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Reads the report name, then the user's access row, then applies the deserialized
    ''' LogicDashboard to the controls. Any exception is shown to the user, and the controls keep
    ''' whatever had been applied before the failure.
    ''' </summary>
    Friend Sub RetrieveConfig()
        Dim ORSReportAccess As New LogicADONET.LogicDataSet
        Dim JavaScriptSerializer As New JavaScriptSerializer
        Dim StrQuery As String
        Dim VarJsonData As String = ""
        Try
            ' With no stored settings, both date ranges default to index 1 rather than Load's 0.
            ' The change handlers keep the custom-date boxes hidden.
            cmbDateRangeCharts.SelectedIndex = 1
            cmbDateRangePivot.SelectedIndex = 1
            ' Appending "" turns a missing or NULL name into an empty string, so the title box and
            ' label still get a string.
            VarReportName = DbLogicDb.ExecuteScaler("Select Rpt_Name From Rpt_Cfg WITH(NOLOCK) Where Rpt_Code = " & PropRptCode) & ""
            txtTitle.Text = VarReportName
            ' lblOriginalTitle always shows the report's own name, while txtTitle may be replaced
            ' below by the user's custom title.
            lblOriginalTitle.Text = VarReportName
            StrQuery = ("SELECT * FROM QV_Rpt_Access WITH(NOLOCK) Where UserCode = " & Me.ClsLogicGlobal.User_Code & " AND ReportCode = " & PropRptCode)
            ORSReportAccess.OpenRecordset(StrQuery, LogicADONET.LogicDataSetOpenType.adOpenStatic, DbLogicDb)
            If ORSReportAccess.RecordCount > 0 Then
                ' A NULL column becomes "" after the concatenation. The String.IsNullOrEmpty check
                ' below then skips deserialization and keeps the defaults.
                VarJsonData = Trim(ORSReportAccess.GetFieldValue("Adv_DB_Settings") & "")
                ' The field text is implicitly converted to Boolean, so stored values such as
                ' "True" or "False" set the box. Text that cannot convert throws and ends in the
                ' Catch.
                chkLoadChartOnStartup.Checked = ORSReportAccess.GetFieldValue("Load_Chart_On_Startup") & ""
                chkLoadPivotOnStartup.Checked = ORSReportAccess.GetFieldValue("Load_Pivot_On_Startup") & ""
                ' A custom title replaces the report name only when it is non-blank.
                If Trim(ORSReportAccess.GetFieldValue("ReportTitle") & "") <> "" Then
                    txtTitle.Text = ORSReportAccess.GetFieldValue("ReportTitle") & ""
                End If
            End If

            If Not String.IsNullOrEmpty(VarJsonData) Then
                ClsLogicDashboard = JavaScriptSerializer.Deserialize(Of LogicDashboard)(VarJsonData)
                ' The result is checked for Nothing before use, because the stored JSON may yield
                ' no object.
                If ClsLogicDashboard IsNot Nothing Then
                    ' The index-to-property mapping must match btnSave_Click exactly. Reordering
                    ' the list's items would swap the options on both load and save.
                    For VarLOOPCount = 0 To lstBoxOptions.Items.Count - 1
                        Select Case VarLOOPCount
                            Case 0
                                lstBoxOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.DoNotPlotLabels)
                            Case 1
                                lstBoxOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.PlotTables)
                            Case 2
                                lstBoxOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.EnableZooming)
                            Case 3
                                lstBoxOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.EnableCrossHair)
                            Case 4
                                lstBoxOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.Enable3D)
                            Case 5
                                lstBoxOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.ShowMajorGridLinesXAxis)
                            Case 6
                                lstBoxOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.ShowMajorGridLinesYAxis)
                            Case 7
                                lstBoxOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.ShowMinorGridLinesXAxis)
                            Case 8
                                lstBoxOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.ShowMinorGridLinesYAxis)
                            Case 9
                                lstBoxOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.PlotTablesOnly)
                            Case 10
                                lstBoxOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.IncludeSparklines)
                            Case 11
                                lstBoxOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.ShowDataLabelsInPieChart)
                            Case 12
                                lstBoxOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.AddPivotReportInDashboard)
                        End Select
                    Next
                    ' DashboardDateGrouping is the comma-separated list of checked item indexes
                    ' built on save. For example, "0,2" checks items 0 and 2, with Val turning
                    ' each piece into the index.
                    If Trim(ClsLogicDashboard.DashboardDateGrouping) <> "" Then
                        Dim VarDateSplit As String() = Split(ClsLogicDashboard.DashboardDateGrouping, ",")
                        For Each VarDateGrouping As String In VarDateSplit
                            lstDateGrouping.SetItemChecked(Val(VarDateGrouping), True)
                        Next
                    End If
                    txtRecordsToFetch.Text = ClsLogicDashboard.RecordsToFetch
                    txtObjectCount.Text = ClsLogicDashboard.ObjectCount
                    ' The Contains check leaves the default selection in place when the stored
                    ' name is not one of the combo's items. The same applies to the template,
                    ' chart height and pivot combos below.
                    If cmbThemes.Items.Contains(ClsLogicDashboard.ChartTheme) Then
                        cmbThemes.Text = ClsLogicDashboard.ChartTheme
                    End If
                    If cmbTemplate.Items.Contains(ClsLogicDashboard.PageTemplate) Then
                        cmbTemplate.Text = ClsLogicDashboard.PageTemplate
                    End If

                    If cmbChartHeight.Items.Contains(ClsLogicDashboard.ChartHeight.ToString) Then
                        cmbChartHeight.Text = ClsLogicDashboard.ChartHeight.ToString
                    End If
                    ' Setting the index fires cmbDateRangeCharts_SelectedIndexChanged, so index 5
                    ' also shows the custom date boxes. Only in that case are the stored from/to
                    ' dates copied into them.
                    cmbDateRangeCharts.SelectedIndex = ClsLogicDashboard.LoadChartOnStartupDateRangeIndex

                    If ClsLogicDashboard.LoadChartOnStartupDateRangeIndex = 5 Then
                        txtFromDateChart.Text = ClsLogicDashboard.ChartFromDate
                        txtToDateChart.Text = ClsLogicDashboard.ChartToDate
                    End If
                    ' The stored value may be -1 when the user cleared the combo with the Delete
                    ' key, and -1 leaves no item selected.
                    cmbDefaultDateRange.SelectedIndex = ClsLogicDashboard.DashboardDefauldDateRange
                    cmbLabelInterSection.SelectedText = ClsLogicDashboard.LabelIntersectAction
                    cmbDrillDownChart.SelectedIndex = ClsLogicDashboard.DrillDownChartType
                    ' This mapping must match the pivot loop in btnSave_Click, index for index.
                    For VarLOOPCount = 0 To lstBoxPivotOptions.Items.Count - 1
                        Select Case VarLOOPCount
                            Case 0
                                lstBoxPivotOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.FrozeRowHeader)
                            Case 1
                                lstBoxPivotOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.FrozeColumnHeader)
                            Case 2
                                lstBoxPivotOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.AllowFiltering)
                            Case 3
                                lstBoxPivotOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.EnableColumnResizing)
                            Case 4
                                lstBoxPivotOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.EnableToolTip)
                            Case 5
                                lstBoxPivotOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.HideRowGrandTotal)
                            Case 6
                                lstBoxPivotOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.HideColGrandTotal)
                            Case 7
                                lstBoxPivotOptions.SetItemChecked(VarLOOPCount, ClsLogicDashboard.GroupByDateInPivotTable)
                        End Select

                    Next
                    If cmbPivotTheme.Items.Contains(ClsLogicDashboard.PivotTheme) Then
                        cmbPivotTheme.Text = ClsLogicDashboard.PivotTheme
                    End If
                    If cmbPivotAppearance.Items.Contains(ClsLogicDashboard.PivotAppearance) Then
                        cmbPivotAppearance.Text = ClsLogicDashboard.PivotAppearance
                    End If
                    If cmbPivotTemplate.Items.Contains(ClsLogicDashboard.PivotPageTemplate) Then
                        cmbPivotTemplate.Text = ClsLogicDashboard.PivotPageTemplate
                    End If
                    ' Mirrors the chart date range: index 5 shows the table date boxes through the
                    ' change handler and restores their stored dates.
                    cmbDateRangePivot.SelectedIndex = ClsLogicDashboard.LoadTableOnStartupDateRangeIndex
                    If ClsLogicDashboard.LoadTableOnStartupDateRangeIndex = 5 Then
                        txtFromDateTable.Text = ClsLogicDashboard.TableFromDate
                        txtToDateTable.Text = ClsLogicDashboard.TableToDate
                    End If
                End If

            End If
        Catch ex As Exception
            DisplayError(ex)
        Finally
            ' The recordset is closed whether the load succeeded or failed.
            ORSReportAccess.CloseRecordset()
            ORSReportAccess = Nothing
            JavaScriptSerializer = Nothing
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal Sender As Object, ByVal e As Logic.NET.win.base.LogicClickEventArgs) Handles btnClose.Click
        ' Closes with Cancel and writes nothing. Edits made in the form are lost.
        DialogResult = Win.Base.LogicDialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Copies every control into ClsLogicDashboard, serializes it, then inserts or updates the
    ''' user's QV_Rpt_Access row in a transaction. On success the form closes with OK after the
    ''' message is dismissed.
    ''' </summary>
    Private Sub btnSave_Click(ByVal Sender As Object, ByVal e As Logic.NET.win.base.LogicClickEventArgs) Handles btnSave.Click
        Dim JavaScriptSerializer As New JavaScriptSerializer
        Dim ORSReportAccess As New LogicADONET.LogicDataSet
        Dim StrQuery As String
        Dim VarRollback As Boolean
        Dim VarData As String
        Try
            ' This mirrors the RetrieveConfig mapping, so item N here sets the same property that
            ' item N shows on load.
            For VarLoopCount = 0 To lstBoxOptions.Items.Count - 1
                Select Case VarLoopCount
                    Case 0
                        ClsLogicDashboard.DoNotPlotLabels = lstBoxOptions.GetItemChecked(VarLoopCount)
                    Case 1
                        ClsLogicDashboard.PlotTables = lstBoxOptions.GetItemChecked(VarLoopCount)
                    Case 2
                        ClsLogicDashboard.EnableZooming = lstBoxOptions.GetItemChecked(VarLoopCount)
                    Case 3
                        ClsLogicDashboard.EnableCrossHair = lstBoxOptions.GetItemChecked(VarLoopCount)
                    Case 4
                        ClsLogicDashboard.Enable3D = lstBoxOptions.GetItemChecked(VarLoopCount)
                    Case 5
                        ClsLogicDashboard.ShowMajorGridLinesXAxis = lstBoxOptions.GetItemChecked(VarLoopCount)
                    Case 6
                        ClsLogicDashboard.ShowMajorGridLinesYAxis = lstBoxOptions.GetItemChecked(VarLoopCount)
                    Case 7
                        ClsLogicDashboard.ShowMinorGridLinesXAxis = lstBoxOptions.GetItemChecked(VarLoopCount)
                    Case 8
                        ClsLogicDashboard.ShowMinorGridLinesYAxis = lstBoxOptions.GetItemChecked(VarLoopCount)
                    Case 9
                        ClsLogicDashboard.PlotTablesOnly = lstBoxOptions.GetItemChecked(VarLoopCount)
                    Case 10
                        ClsLogicDashboard.IncludeSparklines = lstBoxOptions.GetItemChecked(VarLoopCount)
                    Case 11
                        ClsLogicDashboard.ShowDataLabelsInPieChart = lstBoxOptions.GetItemChecked(VarLoopCount)
                    Case 12
                        ClsLogicDashboard.AddPivotReportInDashboard = lstBoxOptions.GetItemChecked(VarLoopCount)
                End Select
            Next
            ' Builds the indexes of the checked date-grouping items, comma-separated. For example,
            ' items 1 and 3 checked gives "1,3", and none checked gives "".
            Dim VarDateGrouping As String = ""
            For VarLoopCount = 0 To lstDateGrouping.Items.Count - 1
                If lstDateGrouping.GetItemChecked(VarLoopCount) = True Then
                    If Trim(VarDateGrouping) <> "" Then
                        VarDateGrouping = VarDateGrouping & ","
                    End If
                    VarDateGrouping = VarDateGrouping & VarLoopCount
                End If
            Next
            ClsLogicDashboard.DashboardDateGrouping = VarDateGrouping
            ' Val returns 0 for text that does not start with a number, so a blank or non-numeric
            ' box saves 0.
            ClsLogicDashboard.RecordsToFetch = Val(txtRecordsToFetch.Text)
            ClsLogicDashboard.ObjectCount = Val(txtObjectCount.Text)
            ClsLogicDashboard.ChartTheme = cmbThemes.SelectedText
            ClsLogicDashboard.PageTemplate = cmbTemplate.SelectedText
            ' Enum.Parse throws when the text is not an enum member name. That happens before the
            ' transaction starts, so nothing is written.
            ClsLogicDashboard.ChartHeight = [Enum].Parse(GetType(dbChartBase.enumChartHeight), cmbChartHeight.SelectedText.ToString)
            ClsLogicDashboard.LoadChartOnStartupDateRangeIndex = cmbDateRangeCharts.SelectedIndex
            ' Preset ranges are fixed relative to the save day D: index 0 is D to D, 1 is D-1 to
            ' D-1, 2 is D-7 to D-1, 3 is D-15 to D-1, and 4 is D-30 to D-1. Index 5 converts the
            ' typed text with CDate, and invalid text throws before any database work.
            Select Case cmbDateRangeCharts.SelectedIndex
                Case 0
                    ClsLogicDashboard.ChartToDate = Date.Now.Date
                    ClsLogicDashboard.ChartFromDate = Date.Now.Date
                Case 1
                    ClsLogicDashboard.ChartToDate = Date.Now.Date.AddDays(-1)
                    ClsLogicDashboard.ChartFromDate = Date.Now.Date.AddDays(-1)
                Case 2
                    ClsLogicDashboard.ChartToDate = Date.Now.Date.AddDays(-1)
                    ClsLogicDashboard.ChartFromDate = Date.Now.Date.AddDays(-7)
                Case 3
                    ClsLogicDashboard.ChartToDate = Date.Now.Date.AddDays(-1)
                    ClsLogicDashboard.ChartFromDate = Date.Now.Date.AddDays(-15)
                Case 4
                    ClsLogicDashboard.ChartToDate = Date.Now.Date.AddDays(-1)
                    ClsLogicDashboard.ChartFromDate = Date.Now.Date.AddDays(-30)
                Case 5
                    ClsLogicDashboard.ChartFromDate = CDate(txtFromDateChart.Text)
                    ClsLogicDashboard.ChartToDate = CDate(txtToDateChart.Text)
            End Select
            ClsLogicDashboard.DashboardDefauldDateRange = cmbDefaultDateRange.SelectedIndex
            ClsLogicDashboard.LabelIntersectAction = cmbLabelInterSection.Text
            ' The pivot index-to-property order must match the RetrieveConfig loop.
            ClsLogicDashboard.DrillDownChartType = cmbDrillDownChart.SelectedIndex

            For VarLoopCount = 0 To lstBoxPivotOptions.Items.Count - 1
                Select Case VarLoopCount
                    Case 0
                        ClsLogicDashboard.FrozeRowHeader = lstBoxPivotOptions.GetItemChecked(VarLoopCount)
                    Case 1
                        ClsLogicDashboard.FrozeColumnHeader = lstBoxPivotOptions.GetItemChecked(VarLoopCount)
                    Case 2
                        ClsLogicDashboard.AllowFiltering = lstBoxPivotOptions.GetItemChecked(VarLoopCount)
                    Case 3
                        ClsLogicDashboard.EnableColumnResizing = lstBoxPivotOptions.GetItemChecked(VarLoopCount)
                    Case 4
                        ClsLogicDashboard.EnableToolTip = lstBoxPivotOptions.GetItemChecked(VarLoopCount)
                    Case 5
                        ClsLogicDashboard.HideRowGrandTotal = lstBoxPivotOptions.GetItemChecked(VarLoopCount)
                    Case 6
                        ClsLogicDashboard.HideColGrandTotal = lstBoxPivotOptions.GetItemChecked(VarLoopCount)
                    Case 7
                        ClsLogicDashboard.GroupByDateInPivotTable = lstBoxPivotOptions.GetItemChecked(VarLoopCount)
                End Select
            Next
            ClsLogicDashboard.PivotTheme = cmbPivotTheme.SelectedText
            ClsLogicDashboard.PivotAppearance = cmbPivotAppearance.SelectedText
            ClsLogicDashboard.PivotPageTemplate = cmbPivotTemplate.SelectedText
            ClsLogicDashboard.LoadTableOnStartupDateRangeIndex = cmbDateRangePivot.SelectedIndex
            ' Table dates are written only for the custom range. For other indexes the previously
            ' stored TableFromDate and TableToDate stay in the object.
            If cmbDateRangePivot.SelectedIndex = 5 Then
                ClsLogicDashboard.TableFromDate = CDate(txtFromDateTable.Text)
                ClsLogicDashboard.TableToDate = CDate(txtToDateTable.Text)
            End If
            ' Serializing before BeginTransaction means errors while building the settings never
            ' touch the database.
            VarData = JavaScriptSerializer.Serialize(ClsLogicDashboard)
            DbLogicDb.BeginTransaction()
            ' The flag is set only after the transaction has begun, so the Catch rolls back only a
            ' transaction that exists.
            VarRollback = True
            ' Upsert: an existing row for this report and user is edited, otherwise a new one is
            ' added.
            StrQuery = "Select * From QV_Rpt_Access Where ReportCode = " & PropRptCode & " AND UserCode = " & ClsLogicGlobal.User_Code
            ORSReportAccess.OpenRecordset(StrQuery, LogicDataSetOpenType.adOpenDynamic, DbLogicDb)
            If ORSReportAccess.RecordCount > 0 Then
                ORSReportAccess.Edit()
            Else
                ' A new row gets its key columns here, because the field assignments below are
                ' shared with the edit path.
                ORSReportAccess.AddNew()
                ORSReportAccess.SetFieldValue("ReportCode", PropRptCode)
                ORSReportAccess.SetFieldValue("UserCode", ClsLogicGlobal.User_Code)
            End If

            ORSReportAccess.SetFieldValue("Adv_DB_Settings", VarData)
            ORSReportAccess.SetFieldValue("Load_Chart_On_Startup", chkLoadChartOnStartup.Checked)
            ORSReportAccess.SetFieldValue("Load_Pivot_On_Startup", chkLoadPivotOnStartup.Checked)

            ' A title equal to the report name is stored as "", so a later rename in Rpt_Cfg still
            ' shows for users who never customized the title.
            If Trim(txtTitle.Text) <> VarReportName Then
                ORSReportAccess.SetFieldValue("ReportTitle", txtTitle.Text)
            Else
                ORSReportAccess.SetFieldValue("ReportTitle", "")
            End If
            ORSReportAccess.Update(True)
            DbLogicDb.CommitTransaction()
            ' The flag is cleared right after commit, so a failure while showing the message
            ' cannot attempt a rollback of committed work.
            VarRollback = False
            ' DataSaved runs once the user dismisses this message and closes the form with OK.
            ShowMessage("Settings Saved Successfully", vbOKOnly + vbInformation, "Message", AddressOf DataSaved)


        Catch ex As Exception
            If VarRollback = True Then
                DbLogicDb.RollBackTransaction()
            End If
            DisplayError(ex)
        Finally
            ORSReportAccess.CloseRecordset()
            ORSReportAccess = Nothing
            JavaScriptSerializer = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Message-box callback that closes the dialog with OK whatever button result it receives.
    ''' </summary>
    Private Sub DataSaved(ByVal paraResult As Win.Base.LogicMsgBoxResult)
        DialogResult = Win.Base.LogicDialogResult.OK
    End Sub

    ''' <summary>
    ''' Also fires when Load or RetrieveConfig sets SelectedIndex, which keeps the custom date boxes
    ''' in step with the stored index.
    ''' </summary>
    Private Sub cmbDateRangeCharts_SelectedIndexChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles cmbDateRangeCharts.SelectedIndexChanged
        If cmbDateRangeCharts.SelectedIndex = 5 Then
            PropSetVisibilityForCharts = True
        Else
            PropSetVisibilityForCharts = False
        End If
    End Sub

    Private Sub cmbDateRangePivot_SelectedIndexChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles cmbDateRangePivot.SelectedIndexChanged
        If cmbDateRangePivot.SelectedIndex = 5 Then
            PropSetVisibilityForTables = True
        Else
            PropSetVisibilityForTables = False
        End If
    End Sub

    ''' <summary>
    ''' Pressing Delete clears the selection, so save stores -1 as DashboardDefauldDateRange.
    ''' </summary>
    Private Sub cmbDefaultDateRange_KeyDown(ByVal sender As Object, ByVal e As LogicKeyEventArgs) Handles cmbDefaultDateRange.KeyDown
        If e.KeyCode = WinKeys.Delete Then
            cmbDefaultDateRange.SelectedIndex = -1
        End If
    End Sub
End Class
