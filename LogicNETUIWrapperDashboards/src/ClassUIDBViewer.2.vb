' Builds HTML dashboard and pivot pages from the rows of the report grid and hands the written
' file to the host. On load it makes sure a Reports folder exists under the install path. It then
' reads the user's saved dashboard settings, stored as JSON in the report access record, into a
' LogicDashboard object. RetrieveConfig runs again before every build and every date-range
' request, so settings saved in the database since load are picked up. DashboardAdv and PivotTable
' each create a new generator and copy the settings onto it through GetDBSetting. Each then
' generates a page from the grid data, writes it to a uniquely named file, and either stores that
' path for startup loading or raises EventLoadDashboard.
Option Explicit On

Imports Logic.NET.ReportGrid
Imports Logic.NET.UI.ComWrapper
Imports Logic.Net.HTMLDashboards
Imports System.Text
Imports System.IO
Imports System.Web.Script.Serialization
Imports System.Drawing.Printing
Imports System.Web
Imports Logic.Net.HTMLDashboardObjects
Imports Logic.NET.UI.Wrapper.Reports.Viewer
Imports Logic.NET.Win

Public Class ClassUIDBViewer

    Inherits ClassUIRepForm
    Private ClsShowConfig As ClassShowConfig
    ''' <summary>
    ''' Full path of the most recently written HTML file, set before the page is generated, so it
    ''' names the file even when the write later fails.
    ''' </summary>
    Public DashboardFile As String = ""
    Private m_Zoomed As Boolean
    Private ErrSource As String
    Private ClsShowSelections As ClassShowSelection
    ''' <summary>
    ''' When True, both grid-view entry points return without touching the status label.
    ''' </summary>
    Private DoNotViewReport As Boolean
    ''' <summary>
    ''' Reports folder built in the Load handler; both page builders and the old-file cleanup depend
    ''' on it being set first.
    ''' </summary>
    Private VarReportPath As String
    Public Event EventLoadDashboard(paraPath As String)
    Public Event EventUpdateToolBar(paraButtons As String())
    Public Event EventChromeBrowser(paraPath As String)

    Public Sub New(ParaClsGlobalBase As LogicCommDll.ClassGlobalBase)
        MyBase.New(ParaClsGlobalBase)
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' Assigned only in RefreshViewerUI, so toolbar and view-grid events arrive only after that
    ''' call.
    ''' </summary>
    Private WithEvents ClsCommonRep As ClassCommonRep
    ''' <summary>
    ''' Declared WithEvents so its Status event drives the status label; it exists only while a
    ''' build is running and is disposed and cleared afterwards.
    ''' </summary>
    Private WithEvents DbGenerator As LogicDashboard
    ''' <summary>
    ''' Stays Nothing when no JSON settings are stored and the settings dialog has not been closed;
    ''' builds then fall back to the LeftSidebar template and the generator defaults.
    ''' </summary>
    Private ClsLogicDashboardSettings As LogicDashboard
    Private VarDoNotInvokeGridStartEdit As Boolean = False
    Private dbPage As dbPage
    Private WithEvents ClsDBSettings As ClassUIDBSettings
    ''' <summary>
    ''' Drops references to helper objects when the form is disposed; any error is shown instead of
    ''' propagated.
    ''' </summary>
    Private Sub ClassUIDBViewer_Disposed(sender As Object, e As System.EventArgs) Handles MyBase.Disposed
        Try
            m_Zoomed = False
            ClsUserModifyDet = Nothing
            ClsShowConfig = Nothing
            ClsShowSelections = Nothing
            ClsCommonRep = Nothing
            DbGenerator = Nothing
            dbPage = Nothing
            ClsDBSettings = Nothing
            ClsLogicDashboardSettings = Nothing

        Catch ex As Exception
            DisplayError(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Creates each folder level separately. For example, an install path of C:\App gives
    ''' C:\App\&lt;Cod_Sh&gt;, then C:\App\&lt;Cod_Sh&gt;\Reports.
    ''' </summary>
    Private Sub ClassUIDBViewer_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            If ComboConfiguration.CanFocus() Then ComboConfiguration.Focus()
            VarReportPath = ClsLogicGlobal.InstallPath & "\" & ClsLogicGlobal.Cod_Sh
            If Directory.Exists(VarReportPath) = False Then Directory.CreateDirectory(VarReportPath)
            VarReportPath = VarReportPath & "\Reports"
            If Directory.Exists(VarReportPath) = False Then Directory.CreateDirectory(VarReportPath)
            RetrieveConfig()

        Catch ex As Exception
            DisplayError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the access row for the current user and report, applies its title, and deserializes
    ''' Adv_DB_Settings. Start-up date ranges are then filled in relative to today.
    ''' </summary>
    Private Sub RetrieveConfig()
        Dim LogicDs As New LogicADONET.LogicDataSet
        Dim jsonSerialiser = New JavaScriptSerializer
        Dim VarSqlStr As String, VarSettings As String
        VarSettings = ""
        Try
            VarSqlStr = "SELECT * FROM QV_Rpt_Access WITH(NOLOCK) Where UserCode = " & ClsLogicGlobal.User_Code & " AND ReportCode = " & PropRptCode
            LogicDs.OpenRecordset(VarSqlStr, LogicADONET.LogicDataSetOpenType.StaticForReadOnly, DbLogicDb)

            ' With no matching row, VarSettings stays empty and any settings object already held
            ' is left unchanged.
            If LogicDs.RecordCount > 0 Then
                VarSettings = Trim(LogicDs.GetFieldValue("Adv_DB_Settings") & "")
                If Trim(LogicDs.GetFieldValue("ReportTitle") & "") <> "" Then
                    VarTitle = LogicDs.GetFieldValue("ReportTitle") & ""
                    Me.Text = VarTitle
                End If
            End If

            If String.IsNullOrEmpty(VarSettings) = False Then
                ClsLogicDashboardSettings = jsonSerialiser.Deserialize(Of LogicDashboard)(VarSettings)
                ' Index 0 uses today for both ends. Other known indexes end yesterday, and ranges
                ' 2 to 4 start 7, 15 or 30 days back. For example, on the 10th, index 2 gives the
                ' 3rd to the 9th. Other values keep the deserialized dates.
                Select Case ClsLogicDashboardSettings.LoadChartOnStartupDateRangeIndex
                    Case 0 'Current Date
                        ClsLogicDashboardSettings.ChartToDate = Date.Now.Date
                        ClsLogicDashboardSettings.ChartFromDate = Date.Now.Date
                    Case 1 'Previous Date
                        ClsLogicDashboardSettings.ChartToDate = Date.Now.Date.AddDays(-1)
                        ClsLogicDashboardSettings.ChartFromDate = Date.Now.Date.AddDays(-1)
                    Case 2 '1 Week
                        ClsLogicDashboardSettings.ChartToDate = Date.Now.Date.AddDays(-1)
                        ClsLogicDashboardSettings.ChartFromDate = Date.Now.Date.AddDays(-7)
                    Case 3 'half a month
                        ClsLogicDashboardSettings.ChartToDate = Date.Now.Date.AddDays(-1)
                        ClsLogicDashboardSettings.ChartFromDate = Date.Now.Date.AddDays(-15)
                    Case 4 '1 month
                        ClsLogicDashboardSettings.ChartToDate = Date.Now.Date.AddDays(-1)
                        ClsLogicDashboardSettings.ChartFromDate = Date.Now.Date.AddDays(-30)
                End Select

                ' Same index-to-range mapping as the chart dates, applied to the table dates.
                Select Case ClsLogicDashboardSettings.LoadTableOnStartupDateRangeIndex
                    Case 0 'Current Date
                        ClsLogicDashboardSettings.TableToDate = Date.Now.Date
                        ClsLogicDashboardSettings.TableFromDate = Date.Now.Date
                    Case 1 'Previous Date
                        ClsLogicDashboardSettings.TableToDate = Date.Now.Date.AddDays(-1)
                        ClsLogicDashboardSettings.TableFromDate = Date.Now.Date.AddDays(-1)
                    Case 2 '1 Week
                        ClsLogicDashboardSettings.TableToDate = Date.Now.Date.AddDays(-1)
                        ClsLogicDashboardSettings.TableFromDate = Date.Now.Date.AddDays(-7)
                    Case 3 'half a month
                        ClsLogicDashboardSettings.TableToDate = Date.Now.Date.AddDays(-1)
                        ClsLogicDashboardSettings.TableFromDate = Date.Now.Date.AddDays(-15)
                    Case 4 '1 month
                        ClsLogicDashboardSettings.TableToDate = Date.Now.Date.AddDays(-1)
                        ClsLogicDashboardSettings.TableFromDate = Date.Now.Date.AddDays(-30)
					End Select
				
            End If

        Catch ex As Exception
            DisplayError(ex)
        Finally
            ' Closes the recordset whether the query, deserialization or date setup succeeded or
            ' failed.
            LogicDs.CloseRecordset()
            LogicDs = Nothing
            jsonSerialiser = Nothing
        End Try
    End Sub

    Private Sub ClassUIDBViewer_ControlActivated(ByVal Sender As System.Object, ByVal c As Logic.NET.Win.Base.LogicClassControlBase) Handles MyBase.ControlActivated
        If ComboConfiguration.CanFocus() Then ComboConfiguration.Focus()
    End Sub

    ''' <summary>
    ''' Relays the toolbar button list from the shared report object to the host through
    ''' EventUpdateToolBar.
    ''' </summary>
    Private Sub clscommonrep_updaterepformtoolbar(ByRef paraarrbuttons() As String) Handles ClsCommonRep.UpdateRepFormToolBar
        RaiseEvent EventUpdateToolBar(paraarrbuttons)
    End Sub

    Private Sub ClsCommonRep_ViewReportGrid() Handles ClsCommonRep.ViewReportGrid
        If DoNotViewReport = True Then Exit Sub
        Me.ViewReport()
    End Sub

    ''' <summary>
    ''' Only copies a non-blank status string from the report properties into the status label.
    ''' </summary>
    Private Sub ViewReport()
        Try

            If Trim(PropClass.Properties.StatusStr) <> "" Then lblStatusMain.Text = PropClass.Properties.StatusStr
        Catch ex As Exception
            Me.DisplayError(ex)

        End Try
    End Sub

    Private Sub BtnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BtnView.RaiseClick(New Base.LogicClickEventArgs)
    End Sub

    ''' <summary>
    ''' Passes the button name straight to the report class, which decides the action.
    ''' </summary>
    Public Sub CustomToolBarButtonClick(paraButtonName As String)
        PropClass.ReportToolBarButtonClicked(paraButtonName)
    End Sub

    ''' <summary>
    ''' Must run before ShowUISelection, which otherwise calls into a ClsShowSelections that is
    ''' still Nothing. Rebinding ClsCommonRep also switches which object's events this form handles.
    ''' </summary>
    Public Sub RefreshViewerUI()
        ClsCommonRep = PropClsCommonRep
        If ClsShowSelections Is Nothing Then ClsShowSelections = New ClassShowSelection
        ClsShowSelections.PropReportClass = PropClass
    End Sub

    Public Function ShowUISelection(ByVal ParaWhichSelection As ClassCommonRep.RepSelections, ByRef ClsSelect As ClassSelections) As String
        Return ClsShowSelections.ShowSelection(ParaWhichSelection, ClsSelect)
    End Function

    Public Sub ViewUIReport()
        If DoNotViewReport = True Then Exit Sub
        Me.ViewReport()
    End Sub

    Private Sub BtnDBDesign_Click(sender As Object, e As System.EventArgs)
        ShowViewerDashBoard(True)
    End Sub

    Private Sub BtnDBView_Click(sender As Object, e As System.EventArgs)
        ShowViewerDashBoard(False)
    End Sub

    Public Sub ShowViewerDashBoard(ParaDesignMode As Boolean)
	End Sub

    ''' <summary>
    ''' Builds the main dashboard. It converts the grid to a table, configures a new generator,
    ''' deletes stale HTML files, generates and writes the page, and hands the path on. Errors are
    ''' rethrown to the caller rather than displayed.
    ''' </summary>
    Public Sub DashboardAdv()
        Dim DTRep As DataTable
        Dim RptTitle As String
        Dim RptPeriod As String
        Dim PageTitle As String
        Dim StrFileName As StringBuilder
        Try

            ' Clearing dbPage here means the page below is always generated fresh.
            dbPage = Nothing
            DTRep = PropGridRep.ToDataTable(True)
            RptPeriod = ""
            ' A period line is added only when StartDate parses as a date; otherwise the page gets
            ' an empty period.
            If IsDate(PropClass.Properties.StartDate) Then RptPeriod = "For Period " & PropClass.Properties.StartDate & " To " & PropClass.Properties.EndDate

            RptTitle = VarTitle
            If Trim(RptTitle) = "" Then
                RptTitle = PropClass.Properties.ConfigStrings.RptName
            End If

            ' GetDBSetting reloads the stored configuration before copying it onto this new
            ' generator.
            DbGenerator = New LogicDashboard(RptTitle, RptPeriod)
            GetDBSetting()

            Dim VarFileName As String = "DB_" & PropClass.Properties.ConfigStrings.RptCode & "_"

			Dim RandomFileName As String, dbfilename As String, webCDNPath As String, pcInstPath As String

		
			'this code will remove old files
			For Each file In Directory.GetFiles(VarReportPath)
                ' Only .html files last written before today are removed, so files from earlier
                ' today survive. A file that cannot be deleted, for example because it is open, is
                ' silently skipped.
                If Path.[GetExtension](file).ToLower() = ".html" Then
                    Dim fi = New FileInfo(file)
                    If fi.LastWriteTime.Date < Today Then
                        Try
                            System.IO.File.Delete(file)
                        Catch
                        End Try
                    End If
                End If
            Next

            ' The "N" format gives 32 hex digits without hyphens, producing names such as
            ' DB_<RptCode>_<32 hex digits>.html, unique for each build.
            VarFileName = VarFileName & Guid.NewGuid().ToString("N")
            RandomFileName = VarReportPath & "\" & VarFileName & ".html"
            DashboardFile = RandomFileName
            If dbPage Is Nothing Then
                dbPage = DbGenerator.GeneratePage(DTRep)

                If ClsLogicDashboardSettings Is Nothing = False Then
                    ' Maps the stored template name to the page layout. A name outside "Template
                    ' 1" to "Template 5" leaves the layout the generator chose.
                    Select Case ClsLogicDashboardSettings.PageTemplate
						Case "Template 1"
							dbPage.PageTemplate = dbPageBase.enumPageTemplate.LeftSidebar
						Case "Template 2"
							dbPage.PageTemplate = dbPageBase.enumPageTemplate.RightSidebar
						Case "Template 3"
							dbPage.PageTemplate = dbPageBase.enumPageTemplate.MultiSidebar
						Case "Template 4"
							dbPage.PageTemplate = dbPageBase.enumPageTemplate.Tabbed
						Case "Template 5"
							dbPage.PageTemplate = dbPageBase.enumPageTemplate.GoogleAdCode
					End Select
				Else
					dbPage.PageTemplate = dbPageBase.enumPageTemplate.LeftSidebar
				End If

            Else
                dbPage.AddPageInTab(DbGenerator.GeneratePage(DTRep))
            End If
            
            StrFileName = New StringBuilder

			dbfilename = Path.Combine(ClsLogicGlobal.InstallPath, "dbscripts")
			dbfilename = "file://" & dbfilename
			dbfilename = Replace(dbfilename, "\", "/")
			webCDNPath = "https://cdn.example/dbcdn/dbscripts"

			pcInstPath = dbfilename
			' In the web client mode the page refers to the CDN scripts for both arguments instead
			' of the local folder.
			If Base.WinHelpers.ApplicationMode = Base.AppMode.LogicWebClient Then
				pcInstPath = webCDNPath
			End If

			PageTitle = ""
			StrFileName.AppendLine(dbPage.Build(pcInstPath, webCDNPath))

            ' Overwrites any existing file of the same name, though the GUID name makes a clash
            ' unlikely.
            System.IO.File.WriteAllText(RandomFileName, StrFileName.ToString)
			' At startup the path is stored for the host to read later; otherwise the host is told
			' at once to load the file.
			If PropLoadOnStartup = True Then
				PropHtmlFilePath = RandomFileName

			Else
				RaiseEvent EventLoadDashboard(RandomFileName)

			End If
		Catch ex As Exception
			Throw ex
		Finally
            ' Disposal errors are swallowed so they cannot hide an exception already being
            ' rethrown.
            Try
                DbGenerator.Dispose()
                DbGenerator = Nothing
            Catch ex As Exception
            End Try

            If dbPage IsNot Nothing Then dbPage.Dispose()
            dbPage = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Requires DbGenerator to be constructed already. Reloads the stored settings and copies every
    ''' chart, table and pivot option onto the generator; with no settings the generator keeps its
    ''' own defaults.
    ''' </summary>
    Private Sub GetDBSetting()
        RetrieveConfig()
        If ClsLogicDashboardSettings Is Nothing = False Then
            DbGenerator.Enable3D = ClsLogicDashboardSettings.Enable3D
            DbGenerator.DoNotPlotLabels = ClsLogicDashboardSettings.DoNotPlotLabels
            DbGenerator.PlotTables = ClsLogicDashboardSettings.PlotTables
            DbGenerator.EnableCrossHair = ClsLogicDashboardSettings.EnableCrossHair
            DbGenerator.EnableZooming = ClsLogicDashboardSettings.EnableZooming
            DbGenerator.RecordsToFetch = ClsLogicDashboardSettings.RecordsToFetch
            DbGenerator.ObjectCount = ClsLogicDashboardSettings.ObjectCount
            DbGenerator.ChartTheme = ClsLogicDashboardSettings.ChartTheme
            DbGenerator.PageTemplate = ClsLogicDashboardSettings.PageTemplate
            DbGenerator.ChartHeight = ClsLogicDashboardSettings.ChartHeight
            DbGenerator.ShowMajorGridLinesXAxis = ClsLogicDashboardSettings.ShowMajorGridLinesXAxis
            DbGenerator.ShowMajorGridLinesYAxis = ClsLogicDashboardSettings.ShowMajorGridLinesYAxis
            DbGenerator.ShowMinorGridLinesXAxis = ClsLogicDashboardSettings.ShowMinorGridLinesXAxis
            DbGenerator.ShowMinorGridLinesYAxis = ClsLogicDashboardSettings.ShowMinorGridLinesYAxis
            DbGenerator.LoadChartOnStartupDateRangeIndex = ClsLogicDashboardSettings.LoadChartOnStartupDateRangeIndex
            DbGenerator.PlotTablesOnly = ClsLogicDashboardSettings.PlotTablesOnly
            DbGenerator.IncludeSparklines = ClsLogicDashboardSettings.IncludeSparklines
            DbGenerator.ShowDataLabelsInPieChart = ClsLogicDashboardSettings.ShowDataLabelsInPieChart
            DbGenerator.FrozeRowHeader = ClsLogicDashboardSettings.FrozeRowHeader
            DbGenerator.FrozeColumnHeader = ClsLogicDashboardSettings.FrozeColumnHeader
            DbGenerator.AllowFiltering = ClsLogicDashboardSettings.AllowFiltering
            DbGenerator.EnableColumnResizing = ClsLogicDashboardSettings.EnableColumnResizing
            DbGenerator.EnableToolTip = ClsLogicDashboardSettings.EnableToolTip
            DbGenerator.HideColGrandTotal = ClsLogicDashboardSettings.HideColGrandTotal
            DbGenerator.HideRowGrandTotal = ClsLogicDashboardSettings.HideRowGrandTotal
            DbGenerator.PivotAppearance = ClsLogicDashboardSettings.PivotAppearance
            DbGenerator.PivotTheme = ClsLogicDashboardSettings.PivotTheme
            DbGenerator.GroupByDateInPivotTable = ClsLogicDashboardSettings.GroupByDateInPivotTable
            DbGenerator.LoadTableOnStartupDateRangeIndex = ClsLogicDashboardSettings.LoadTableOnStartupDateRangeIndex
        End If

    End Sub

    ''' <summary>
    ''' "Chart" selects the chart date pair, and any other value selects the table pair. The text
    ''' boxes change only when both dates differ from the midnight literal, the default Date value,
    ''' so unset ranges leave the boxes as they are.
    ''' </summary>
    Public Sub SetDateRange(paraType As String)
        RetrieveConfig()
        If ClsLogicDashboardSettings Is Nothing = False Then
            If paraType = "Chart" Then
                If CDate(ClsLogicDashboardSettings.ChartFromDate) <> #12:00:00 AM# And CDate(ClsLogicDashboardSettings.ChartToDate) <> #12:00:00 AM# Then
                    TxtDateFrom.Text = ClsLogicDashboardSettings.ChartFromDate
                    TxtDateTo.Text = ClsLogicDashboardSettings.ChartToDate
                End If

            Else
                If CDate(ClsLogicDashboardSettings.TableFromDate) <> #12:00:00 AM# And CDate(ClsLogicDashboardSettings.TableToDate) <> #12:00:00 AM# Then
                    TxtDateFrom.Text = ClsLogicDashboardSettings.TableFromDate
                    TxtDateTo.Text = ClsLogicDashboardSettings.TableToDate
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the path with whatever program the shell associates with it, such as the default
    ''' browser for an HTML file.
    ''' </summary>
    Public Sub StartProcess(paraPath As String)
        Process.Start(paraPath)
    End Sub

    ''' <summary>
    ''' DoEvents lets the label repaint while the generator is still busy on the UI thread.
    ''' </summary>
    Private Sub DbGenerator_Status(ByVal Status As String) Handles DbGenerator.Status
        lblStatusMain.Text = Status
        DoEvents()
    End Sub

    ''' <summary>
    ''' Shows the settings dialog modally for this report code; its FormClosed event brings the
    ''' edited settings back.
    ''' </summary>
    Private Sub btnSettings_Click(sender As Object, e As EventArgs) Handles btnSettings.Click
        Try
            ClsDBSettings = New ClassUIDBSettings(ClsGlobalBase)
            ClsDBSettings.PropRptCode = PropRptCode
            ClsDBSettings.ShowDialog()
        Catch ex As Exception
            DisplayError(ex)

        End Try

    End Sub


    ''' <summary>
    ''' Takes the dialog's settings object. The next build or date request runs RetrieveConfig again
    ''' and replaces it if the database row holds JSON settings.
    ''' </summary>
    Private Sub ClsDBSettings_FormClosed(sender As Object, e As Base.LogicFormClosedEventArgs) Handles ClsDBSettings.FormClosed
        Try
            ClsLogicDashboardSettings = ClsDBSettings.PropLogicDashboard
        Catch ex As Exception
            DisplayError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reapplies the stored title as the form caption when the configuration selection changes.
    ''' </summary>
    Private Sub ComboConfiguration_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboConfiguration.SelectedIndexChanged
        If Trim(VarTitle) <> "" Then
            Me.Text = VarTitle
        End If
    End Sub

    ''' <summary>
    ''' Builds a pivot page. It differs from DashboardAdv in passing True to GeneratePage, using
    ''' PivotPageTemplate, calling Generate without script paths, adding a _Pivot suffix and
    ''' skipping the old-file cleanup. Errors reach the caller after disposal.
    ''' </summary>
    Public Sub PivotTable()
        Dim DTRep As DataTable
        Dim RptTitle As String
        Dim RptPeriod As String
        Dim StrFileName As StringBuilder

        dbPage = Nothing
        ' The grid conversion runs before the Try, so a failure here propagates before any
        ' generator exists to dispose.
        DTRep = PropGridRep.ToDataTable(True)
        RptPeriod = ""
        If IsDate(PropClass.Properties.StartDate) Then RptPeriod = "For Period " & PropClass.Properties.StartDate & " To " & PropClass.Properties.EndDate
        RptTitle = VarTitle
        If Trim(RptTitle) = "" Then
            RptTitle = PropClass.Properties.ConfigStrings.RptName
        End If

        Try
        DbGenerator = New LogicDashboard(RptTitle, RptPeriod)
        GetDBSetting()

        ' Names the file <RptCode>_<32 hex digits>_Pivot.html in the reports folder.
        Dim VarFileName As String = PropClass.Properties.ConfigStrings.RptCode & "_" & Guid.NewGuid().ToString("N")
        Dim RandomFileName As String = VarReportPath & "\" & VarFileName & "_Pivot.html"
        DashboardFile = RandomFileName
        If dbPage Is Nothing Then
            dbPage = DbGenerator.GeneratePage(DTRep, True)
            If ClsLogicDashboardSettings Is Nothing = False Then
                Select Case ClsLogicDashboardSettings.PivotPageTemplate
                    Case "Template 1"
                        dbPage.PageTemplate = dbPageBase.enumPageTemplate.LeftSidebar
                    Case "Template 2"
                        dbPage.PageTemplate = dbPageBase.enumPageTemplate.RightSidebar
                    Case "Template 3"
                        dbPage.PageTemplate = dbPageBase.enumPageTemplate.MultiSidebar
                    Case "Template 4"
                        dbPage.PageTemplate = dbPageBase.enumPageTemplate.Tabbed
                    Case "Template 5"
                        dbPage.PageTemplate = dbPageBase.enumPageTemplate.GoogleAdCode
                End Select
            Else
                dbPage.PageTemplate = dbPageBase.enumPageTemplate.LeftSidebar
            End If
        Else
            dbPage.AddPageInTab(DbGenerator.GeneratePage(DTRep))
        End If


        StrFileName = New StringBuilder
        StrFileName.AppendLine(dbPage.Generate())
        File.WriteAllText(RandomFileName, StrFileName.ToString)
        If PropLoadOnStartup = True Then
            PropHtmlFilePath = RandomFileName

        Else
            RaiseEvent EventLoadDashboard(RandomFileName)

        End If

        Finally
            Try
                ' The null check covers a failure in the LogicDashboard constructor, which leaves
                ' DbGenerator unset.
                If DbGenerator IsNot Nothing Then DbGenerator.Dispose()
                DbGenerator = Nothing
            Catch ex As Exception
            End Try

            If dbPage IsNot Nothing Then dbPage.Dispose()
            dbPage = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Exposes the text of the configuration combo, excluded from JavaScriptSerializer output by
    ''' the attribute.
    ''' </summary>
    <Web.Script.Serialization.ScriptIgnore>
    Public ReadOnly Property PropGetCurrentConfigName As String
        Get
            Return ComboConfiguration.Text
        End Get
    End Property
    <Web.Script.Serialization.ScriptIgnore()>
    Private mvarLoadOnStartup As Boolean
    ''' <summary>
    ''' When True, builds store the written file path in PropHtmlFilePath instead of raising
    ''' EventLoadDashboard.
    ''' </summary>
    Public Property PropLoadOnStartup As Boolean
        Get
            PropLoadOnStartup = mvarLoadOnStartup
        End Get
        Set
            mvarLoadOnStartup = Value
        End Set
    End Property
    <Web.Script.Serialization.ScriptIgnore()>
    Private mvarHtmlFilePath As String
    ''' <summary>
    ''' Path of the last page written while PropLoadOnStartup was True; it is not cleared by later
    ''' builds that raise the event instead.
    ''' </summary>
    Public Property PropHtmlFilePath As String
        Get
            PropHtmlFilePath = mvarHtmlFilePath
        End Get
        Set
            mvarHtmlFilePath = Value
        End Set
    End Property
    ''' <summary>
    ''' Report title read from the access record. When it is blank, builds fall back to the
    ''' configured report name.
    ''' </summary>
    Private VarTitle As String

End Class
