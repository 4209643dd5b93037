' A report viewer form that turns the rows of the report grid into an HTML dashboard file or pivot
' report file, using per-user settings stored as JSON in QV_Rpt_Access. On load it creates the
' Reports folder under the install path and calls RetrieveConfig, which deserializes the saved
' LogicDashboard settings, works out chart and table start dates, and fills the date text boxes.
' DashboardAdv and PivotTable each create a new LogicDashboard generator and copy the settings
' into it through GetDBSetting. Each then builds a dbPage from the grid's DataTable and writes the
' page to a file. Finally each either only records the file path (load on startup) or raises
' EventLoadDashboard. DbGenerator and dbPage are form-level fields shared by both, so DashboardAdv
' can call PivotTable with DoNotClearPage to add the pivot as a tab on its own page before writing
' it.
Imports System.Web.Script.Serialization
Imports System.Text
Imports Logic.NET.HTMLDashboards
Imports Logic.NET.HTMLDashboardObjects
Imports Logic.NET.ReportGrid
Imports Logic.NET.Win.Base
Imports Logic.NET.Global
Imports Logic.NET.LogicCommDll
Imports Logic.NET.UI.ComWrapper
Imports Logic.NET.UI.Wrapper.Reports
Imports System.IO

Partial Public Class ClassUIDBViewer
    Inherits UI.Wrapper.Reports.Viewer.ClassUIRepForm

#Region "Variables"

    Private ClsShowConfig As ClassShowConfig
    ''' <summary>
    ''' Path of the HTML file chosen by the latest DashboardAdv or PivotTable call; it is set before
    ''' the file is written, so it holds the path even if writing then fails.
    ''' </summary>
    Public DashboardFile As String = ""
    Private m_Zoomed As Boolean
    Private ErrSource As String
    Private ClsShowSelections As Logic.NET.UI.ComWrapper.ClassShowSelection
    ''' <summary>
    ''' When True, both the grid's ViewReportGrid event and ViewUIReport return without updating the
    ''' status label.
    ''' </summary>
    Private DoNotViewReport As Boolean
    ''' <summary>
    ''' Default output folder, InstallPath\Cod_Sh\Reports, built in Load; the parameterless
    ''' DashboardAdv and PivotTable overloads write here.
    ''' </summary>
    Private VarReportPath As String
    ''' <summary>
    ''' Assigned in RefreshViewerUI; WithEvents lets its toolbar and view-grid events reach this
    ''' form.
    ''' </summary>
    Private WithEvents ClsCommonRep As ClassCommonRep
    ''' <summary>
    ''' Generator for the build in progress; PivotTable replaces it with its own instance, and it is
    ''' Nothing again after a build finishes.
    ''' </summary>
    Private WithEvents DbGenerator As LogicDashboard
    ''' <summary>
    ''' Settings deserialized from Adv_DB_Settings. RetrieveConfig does not reset it when no saved
    ''' text is found, so an earlier value stays; while it is Nothing, pages use Template1 and
    ''' GetDBSetting leaves generator defaults.
    ''' </summary>
    Private ClsLogicDashboardSettings As LogicDashboard
    Private VarDoNotInvokeGridStartEdit As Boolean = False
    ''' <summary>
    ''' Page under construction, kept at form level so PivotTable can add its pivot as a tab to the
    ''' page DashboardAdv is building.
    ''' </summary>
    Private dbPage As dbPage
    ''' <summary>
    ''' Settings dialog held WithEvents so that closing it reloads the dashboard settings.
    ''' </summary>
    Private WithEvents ClsDBSettings As ClassUIDBSettings

#End Region

#Region "Events"

    ''' <summary>
    ''' Raised with the written HTML file path when PropLoadOnStartup is False.
    ''' </summary>
    Public Event EventLoadDashboard(ByVal paraPath As String)
    Public Event EventUpdateToolBar(ByVal paraButtons() As String)
    Public Event EventChromeBrowser(ByVal paraPath As String)

#End Region

#Region "Properties"

    ''' <summary>
    ''' When greater than zero, RetrieveConfig reads this user's settings instead of the logged-in
    ''' user's; the default -1 means the logged-in user.
    ''' </summary>
    Public Property UserCode As Int32 = -1

    ''' <summary>
    ''' When True, DashboardAdv and PivotTable rethrow errors to the caller instead of showing them.
    ''' </summary>
    Public Property SilentMode As Boolean

    ''' <summary>
    ''' ScriptIgnore keeps this member out of JavaScriptSerializer output.
    ''' </summary>
    <ScriptIgnore>
    Private mvarLoadOnStartup As Boolean

    <ScriptIgnore>
    Private mvarHtmlFilePath As String

    ''' <summary>
    ''' ReportTitle from QV_Rpt_Access; shown as the window text and used as the dashboard title,
    ''' with RptName as the fallback when it is blank.
    ''' </summary>
    Private VarTitle As String

    Public Sub New(ByVal ParaClsGlobalBase As ClassGlobalBase)
        MyBase.New(ParaClsGlobalBase)
        InitializeComponent()
    End Sub

    <ScriptIgnore>
    Public ReadOnly Property PropGetCurrentConfigName As String
        Get
            Return ComboConfiguration.Text
        End Get
    End Property

    ''' <summary>
    ''' When True, a build only stores the file path in PropHtmlFilePath and EventLoadDashboard is
    ''' not raised.
    ''' </summary>
    Public Property PropLoadOnStartup As Boolean
        Get
            Return mvarLoadOnStartup
        End Get
        Set(value As Boolean)
            mvarLoadOnStartup = value
        End Set
    End Property

    Public Property PropHtmlFilePath As String
        Get
            Return mvarHtmlFilePath
        End Get
        Set(value As String)
            mvarHtmlFilePath = value
        End Set
    End Property

#End Region

#Region "Class Level Events"

    ''' <summary>
    ''' Drops references held by the form; none of the objects are disposed here.
    ''' </summary>
    Private Sub ClassUIDBViewer_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        Try
            m_Zoomed = Nothing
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
    ''' Creates the report folder one level at a time, then loads the saved settings so the date
    ''' boxes are filled before any dashboard is built.
    ''' </summary>
    Private Sub ClassUIDBViewer_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            If ComboConfiguration.CanFocus Then ComboConfiguration.Focus()
            ComboConfiguration.Enabled = False

            VarReportPath = ClsLogicGlobal.InstallPath & "\" & ClsLogicGlobal.Cod_Sh
            If Not Directory.Exists(VarReportPath) Then Directory.CreateDirectory(VarReportPath)
            VarReportPath &= "\Reports"
            If Not Directory.Exists(VarReportPath) Then Directory.CreateDirectory(VarReportPath)

            RetrieveConfig()
        Catch ex As Exception
            DisplayError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the saved settings and fills the date boxes from them. Load, GetDBSetting,
    ''' SetDateRange and the settings dialog all call it, so each call re-reads the database and
    ''' recomputes every date relative to today. The boxes change only when a saved configuration
    ''' exists.
    ''' </summary>
    Private Sub RetrieveConfig()
        Dim ExtractRpt As New LogicADONET.LogicDataSet
        Dim ser As New JavaScriptSerializer()
        Dim SQLstring As String
        Dim ExistingConfig As String = ""
        Dim VarSetDates As Boolean = False
        Dim UserCodeToLoad As Int32
        Try
            UserCodeToLoad = ClsLogicGlobal.User_Code
            If UserCode > 0 Then UserCodeToLoad = UserCode
            ' Only the first returned row is read; the user code chosen above and the report code
            ' select it.
            SQLstring = "SELECT * FROM QV_Rpt_Access WITH(NOLOCK) Where UserCode = " & UserCodeToLoad & " AND ReportCode = " & Me.PropRptCode
            ExtractRpt.OpenRecordset(SQLstring, LogicADONET.LogicDataSetOpenType.OpenForwardOnly, DbLogicDb)

            If ExtractRpt.RecordCount > 0 Then
                ' Appending an empty string turns a null field into text before Trim.
                ExistingConfig = Trim(ExtractRpt.GetFieldValue("Adv_DB_Settings") & "")
                If Trim(ExtractRpt.GetFieldValue("ReportTitle") & "") <> "" Then
                    VarTitle = ExtractRpt.GetFieldValue("ReportTitle") & ""
                    Me.Text = VarTitle
                End If
            End If

            If Not String.IsNullOrEmpty(ExistingConfig) Then
                ClsLogicDashboardSettings = ser.Deserialize(Of LogicDashboard)(ExistingConfig)

                ' Chart start range: 0 is today, 1 is yesterday, and 2 to 4 end yesterday and
                ' reach back 7, 15 or 30 days. For example, on the 10th, index 2 gives the 3rd to
                ' the 9th. Any other index keeps the dates stored in the JSON.
                Select Case ClsLogicDashboardSettings.LoadChartOnStartupDateRangeIndex
                    Case 0
                        ClsLogicDashboardSettings.ChartToDate = Date.Now.Date
                        ClsLogicDashboardSettings.ChartFromDate = Date.Now.Date
                    Case 1
                        ClsLogicDashboardSettings.ChartToDate = Date.Now.Date.AddDays(-1)
                        ClsLogicDashboardSettings.ChartFromDate = Date.Now.Date.AddDays(-1)
                    Case 2
                        ClsLogicDashboardSettings.ChartToDate = Date.Now.Date.AddDays(-1)
                        ClsLogicDashboardSettings.ChartFromDate = Date.Now.Date.AddDays(-7)
                    Case 3
                        ClsLogicDashboardSettings.ChartToDate = Date.Now.Date.AddDays(-1)
                        ClsLogicDashboardSettings.ChartFromDate = Date.Now.Date.AddDays(-15)
                    Case 4
                        ClsLogicDashboardSettings.ChartToDate = Date.Now.Date.AddDays(-1)
                        ClsLogicDashboardSettings.ChartFromDate = Date.Now.Date.AddDays(-30)
                    Case Else

                End Select

                ' Same index mapping as the chart range, applied to the table dates.
                Select Case ClsLogicDashboardSettings.LoadTableOnStartupDateRangeIndex
                    Case 0
                        ClsLogicDashboardSettings.TableToDate = Date.Now.Date
                        ClsLogicDashboardSettings.TableFromDate = Date.Now.Date
                    Case 1
                        ClsLogicDashboardSettings.TableToDate = Date.Now.Date.AddDays(-1)
                        ClsLogicDashboardSettings.TableFromDate = Date.Now.Date.AddDays(-1)
                    Case 2
                        ClsLogicDashboardSettings.TableToDate = Date.Now.Date.AddDays(-1)
                        ClsLogicDashboardSettings.TableFromDate = Date.Now.Date.AddDays(-7)
                    Case 3
                        ClsLogicDashboardSettings.TableToDate = Date.Now.Date.AddDays(-1)
                        ClsLogicDashboardSettings.TableFromDate = Date.Now.Date.AddDays(-15)
                    Case 4
                        ClsLogicDashboardSettings.TableToDate = Date.Now.Date.AddDays(-1)
                        ClsLogicDashboardSettings.TableFromDate = Date.Now.Date.AddDays(-30)
                    Case Else
                End Select

                ' Default range for the date boxes; unlike the chart ranges, cases 2 to 4 end
                ' today. On the 20th, case 2 gives the 14th to the 20th. In March, case 5 gives 1
                ' January to 31 March. In December, DateSerial rolls month 13 over to January of
                ' the next year, so AddDays(-1) yields 31 December.
                If ClsLogicDashboardSettings.DashboardDefauldDateRange >= 0 Then
                    Select Case ClsLogicDashboardSettings.DashboardDefauldDateRange
                        Case 0
                            TxtDateFrom.Text = Date.Now.Date
                            TxtDateTo.Text = Date.Now.Date
                            VarSetDates = True
                        Case 1
                            TxtDateTo.Text = Date.Now.Date.AddDays(-1)
                            TxtDateFrom.Text = Date.Now.Date.AddDays(-1)
                            VarSetDates = True
                        Case 2
                            TxtDateTo.Text = Date.Now.Date
                            TxtDateFrom.Text = Date.Now.Date.AddDays(-6)
                            VarSetDates = True
                        Case 3
                            TxtDateTo.Text = Date.Now.Date
                            TxtDateFrom.Text = Date.Now.Date.AddDays(-14)
                            VarSetDates = True
                        Case 4
                            TxtDateTo.Text = Date.Now.Date
                            TxtDateFrom.Text = Date.Now.Date.AddDays(-29)
                            VarSetDates = True
                        Case 5
                            TxtDateTo.Text = DateSerial(Date.Now.Year, Date.Now.Month + 1, 1).AddDays(-1)
                            TxtDateFrom.Text = DateSerial(Date.Now.Year, Date.Now.Month, 1).AddMonths(-2)
                            VarSetDates = True
                    End Select
                End If

                ' Month_to_Month compares today with yesterday, and Week_to_Week compares the last
                ' seven days, today included, with the seven days before them. Year_to_Year
                ' compares the current calendar month with the previous one, and
                ' Custom_Year_Comparison compares this calendar year with last year.
                Dim VarThisFromDate, VarThisToDate, VarLastFromDate, VarLastToDate As Date

                Select Case ClsLogicDashboardSettings.ComparisonChartType
                    Case LogicDashboard.enumComparisonChartType.Month_to_Month
                        VarThisFromDate = Date.Now.Date
                        VarThisToDate = Date.Now.Date
                        VarLastToDate = VarThisFromDate.AddDays(-1)
                        VarLastFromDate = VarLastToDate
                    Case LogicDashboard.enumComparisonChartType.Week_to_Week
                        VarThisFromDate = Date.Now.Date.AddDays(-6)
                        VarThisToDate = Date.Now.Date
                        VarLastToDate = VarThisFromDate.AddDays(-1)
                        VarLastFromDate = VarLastToDate.AddDays(-6)
                    Case LogicDashboard.enumComparisonChartType.Year_to_Year
                        VarThisFromDate = DateSerial(Date.Now.Year, Date.Now.Month, 1)
                        VarThisToDate = VarThisFromDate.AddMonths(1).AddDays(-1)
                        VarLastToDate = VarThisFromDate.AddDays(-1)
                        VarLastFromDate = DateSerial(VarLastToDate.Year, VarLastToDate.Month, 1)
                    Case LogicDashboard.enumComparisonChartType.Custom_Year_Comparison
                        VarThisFromDate = DateSerial(Date.Now.Year, 1, 1)
                        VarThisToDate = DateSerial(Date.Now.Year, 12, 31)
                        VarLastFromDate = DateSerial(Date.Now.Year - 1, 1, 1)
                        VarLastToDate = DateSerial(Date.Now.Year - 1, 12, 31)

                End Select

                ' A set comparison type overrides the default range so the boxes span from the
                ' start of the earlier period to the end of the current one. For example,
                ' Week_to_Week on the 20th gives the 7th to the 20th.
                If ClsLogicDashboardSettings.ComparisonChartType <> LogicDashboard.enumComparisonChartType.NotSet AndAlso ClsLogicDashboardSettings.ComparisonChartType <> LogicDashboard.enumComparisonChartType.None Then
                    TxtDateFrom.Text = Format(VarLastFromDate, "dd/MM/yyyy")
                    TxtDateTo.Text = Format(VarThisToDate, "dd/MM/yyyy")
                    VarSetDates = True
                End If

                ' Without any rule above, the boxes take the application-wide dates.
                If VarSetDates = False Then
                    TxtDateFrom.Text = Format(ClsLogicGlobal.Cod_Dt1, "dd/MM/yyyy")
                    TxtDateTo.Text = Format(ClsLogicGlobal.Cod_Dt2, "dd/MM/yyyy")
                End If

            End If
        Catch ex As Exception
            DisplayError(ex)
        Finally
            ' Runs on success and failure, so the recordset is always closed.
            ExtractRpt.CloseRecordset()
            ExtractRpt = Nothing
            ser = Nothing
        End Try
    End Sub

    Private Sub ClassUIDBViewer_ControlActivated(Sender As Object, c As LogicClassControlBase) Handles Me.ControlActivated
        If ComboConfiguration.CanFocus Then ComboConfiguration.Focus()
    End Sub

#End Region

#Region "Viewer Class Passthrough"

#Region "Methods"

    ''' <summary>
    ''' Forwards the report's toolbar button list to the host.
    ''' </summary>
    Private Sub clscommonrep_updaterepformtoolbar(ByRef paraarrbuttons() As String) Handles ClsCommonRep.UpdateRepFormToolBar
        RaiseEvent EventUpdateToolBar(paraarrbuttons)
    End Sub

    Private Sub ClsCommonRep_ViewReportGrid() Handles ClsCommonRep.ViewReportGrid
        If DoNotViewReport = True Then
            Exit Sub
        End If

        ViewReport()
    End Sub

    ''' <summary>
    ''' Only copies a non-blank status string from the report class to the status label.
    ''' </summary>
    Private Sub ViewReport()
        Try
            If Trim(PropClass.Properties.StatusStr) <> "" Then lblStatusMain.Text = PropClass.Properties.StatusStr
        Catch ex As Exception
            DisplayError(ex)
        End Try
    End Sub

    Private Sub BtnView_Click(sender As Object, e As EventArgs)
        BtnView.RaiseClick(New LogicClickEventArgs())
    End Sub

    ''' <summary>
    ''' Hands the clicked toolbar button name to the report class.
    ''' </summary>
    Public Sub CustomToolBarButtonClick(paraButtonName As String)
        PropClass.ReportToolBarButtonClicked(paraButtonName)
    End Sub

    ''' <summary>
    ''' Must run before ShowUISelection, which calls into ClsShowSelections and would fail while it
    ''' is still Nothing. This method also hooks the current ClassCommonRep events to this form.
    ''' </summary>
    Public Sub RefreshViewerUI()
        ClsCommonRep = PropClsCommonRep
        If ClsShowSelections Is Nothing Then
            ClsShowSelections = New ClassShowSelection()
        End If
        ClsShowSelections.PropReportClass = PropClass

    End Sub

    Public Function ShowUISelection(ParaWhichSelection As ClassCommonRep.RepSelections, ByRef ClsSelect As ClassSelections) As String
        Return ClsShowSelections.ShowSelection(ParaWhichSelection, ClsSelect)
    End Function

    Public Sub ViewUIReport()
        If DoNotViewReport = True Then
            Exit Sub
        End If

        ViewReport()
    End Sub

    Private Sub BtnDBDesign_Click(sender As Object, e As EventArgs)
        ShowViewerDashBoard(True)
    End Sub

    Private Sub BtnDBView_Click(sender As Object, e As EventArgs)
        ShowViewerDashBoard(False)
    End Sub

    Public Sub ShowViewerDashBoard(ParaDesignMode As Boolean)

    End Sub
#End Region

#End Region

#Region "DashBoards Methods"

    ''' <summary>
    ''' Uses the default report folder without a timestamp in the file name.
    ''' </summary>
    Public Sub DashboardAdv()
        DashboardAdv(VarReportPath)
    End Sub

    Public Sub DashboardAdv(ByVal ParaPath As String)
        DashboardAdv(ParaPath, False)
    End Sub

    ''' <summary>
    ''' Builds the dashboard HTML from the grid rows, optionally adds a pivot tab, writes the file
    ''' and announces it. Uses the title from VarTitle, or RptName when that is blank, plus a period
    ''' line when StartDate is a date.
    ''' </summary>
    Public Sub DashboardAdv(ByVal ParaPath As String, AddDateTimeWithReportName As Boolean)
        Dim DashboardGenerator As LogicDashboard = Nothing
        Try
            dbPage = Nothing
            ' Converts the rows currently in the report grid into the DataTable the generator
            ' plots.
            Dim Table = PropGridRep.ToDataTable(True)
            Dim myPeriod As String = ""

            If IsDate(PropClass.Properties.StartDate) Then myPeriod = "For Period " & PropClass.Properties.StartDate & " To " & PropClass.Properties.EndDate
            Dim RptTitle As String
            RptTitle = VarTitle
            If Trim(RptTitle) = "" Then RptTitle = PropClass.Properties.ConfigStrings.RptName

            DbGenerator = New LogicDashboard(RptTitle, myPeriod)

            ' Re-reads the stored settings into the generator just created; this also refreshes
            ' the date boxes.
            GetDBSetting()

            Dim baseName As String = "DB_" & PropClass.Properties.ConfigStrings.RptCode & "_"

            Dim filePath As String
            Dim dbScript As StringBuilder
            Dim dbScriptPath As String
            Dim dbScriptCDNPath As String
            Dim dbScriptCDNFolder As String

            ' Deletes every .html file in the folder last written before today, pivot files
            ' included. A file that cannot be deleted, for example one still open, is skipped
            ' silently.
            For Each filename In Directory.GetFiles(ParaPath)
                If Path.GetExtension(filename).ToLower = ".html" Then
                    Dim fi As New FileInfo(filename)
                    If fi.LastWriteTime.Date < Today Then
                        Try
                            File.Delete(filename)
                        Catch
                        End Try
                    End If
                End If
            Next

            ' The "N" format gives 32 hex digits without dashes, so each build gets a new name.
            ' With the timestamp flag, the whole name is replaced by the cleaned report name plus
            ' the time, dropping both the prefix and the GUID.
            baseName = baseName & System.Guid.NewGuid.ToString("N")
            If AddDateTimeWithReportName = True Then baseName = GetFileName(PropClass.Properties.ConfigStrings.RptName) & Date.Now.ToString("dd_MM_yyyy_hh_mm_ss")
            filePath = ParaPath & "\" & baseName & ".html"
            DashboardFile = filePath

            ' Maps the stored template text to the page template; text matching none of the five
            ' names leaves the page's own default.
            If dbPage Is Nothing Then
                dbPage = DbGenerator.GeneratePage(Table)

                DbGenerator_Status("Generating Dashboard...")
                If ClsLogicDashboardSettings IsNot Nothing Then
                    Select Case ClsLogicDashboardSettings.PageTemplate
                        Case "Template 1"
                            dbPage.PageTemplate = dbPage.enumPageTemplate.Template1
                        Case "Template 2"
                            dbPage.PageTemplate = dbPage.enumPageTemplate.Template2
                        Case "Template 3"
                            dbPage.PageTemplate = dbPage.enumPageTemplate.Template3
                        Case "Template 4"
                            dbPage.PageTemplate = dbPage.enumPageTemplate.Template4
                        Case "Template 5"
                            dbPage.PageTemplate = dbPage.enumPageTemplate.Template5
                    End Select
                Else
                    dbPage.PageTemplate = dbPage.enumPageTemplate.Template1
                End If
            Else
                dbPage.AddPageInTab(DbGenerator.GeneratePage(Table))
            End If

            ' With DoNotClearPage = True, PivotTable adds its page as a tab on dbPage and writes
            ' no file of its own. It also replaces DbGenerator with its own instance, so this
            ' method's generator is kept aside and the Finally below disposes both.
            If DbGenerator.AddPivotReportInDashboard Then
                DashboardGenerator = DbGenerator
                PivotTable(ParaPath, AddDateTimeWithReportName, True)
            End If


            ' Scripts load from the local dbscripts folder as a file URL with forward slashes; in
            ' Development mode the CDN path is used for both arguments.
            dbScript = New StringBuilder
            dbScriptPath = Path.Combine(ClsLogicGlobal.InstallPath, "dbscripts")
            dbScriptPath = "file://" & dbScriptPath
            dbScriptPath = Replace(dbScriptPath, "\", "/")
            dbScriptCDNPath = "https://cdn.example/dbcdn/dbscripts"
            If WinHelpers.ApplicationMode = AppMode.Development Then dbScriptPath = dbScriptCDNPath
            dbScriptCDNFolder = ""

            dbScript.AppendLine(dbPage.Build(dbScriptPath, dbScriptCDNPath))

            ' Overwrites any file already at this path.
            File.WriteAllText(filePath, dbScript.ToString)



            DbGenerator_Status("")
            PropHtmlFilePath = filePath
            ' PropHtmlFilePath is set on both branches; the event is raised only when load on
            ' startup is off.
            If PropLoadOnStartup Then
                PropHtmlFilePath = filePath
            Else
                RaiseEvent EventLoadDashboard(filePath)
            End If

        Catch ex As Exception
            ' Rethrown only in silent mode; the Finally block still disposes the generator and
            ' page.
            If SilentMode Then
                Throw ex
            End If
            DisplayError(ex)
        Finally
            ' Wrapped in its own Try because DbGenerator is Nothing when the failure came before
            ' it was created.
            Try
                DbGenerator.Dispose()
                DbGenerator = Nothing
            Catch ex As Exception
            End Try
            If DashboardGenerator IsNot Nothing Then DashboardGenerator.Dispose()
            If dbPage IsNot Nothing Then dbPage.Dispose()
            dbPage = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Replaces spaces and the characters - + % [ ] &lt; &gt; ( ) with underscores, then applies
    ''' proper case. For example, "Sales-by (Region)" becomes "Sales_by__Region_" before the case
    ''' change. Other characters pass through unchanged.
    ''' </summary>
    Private Function GetFileName(ByVal Value As String) As String
        Value = Replace(Value, " ", "_", , , vbTextCompare)
        Value = Replace(Value, "-", "_", , , vbTextCompare)
        Value = Replace(Value, "+", "_", , , vbTextCompare)
        Value = Replace(Value, "%", "_", , , vbTextCompare)
        Value = Replace(Value, "[", "_", , , vbTextCompare)
        Value = Replace(Value, "]", "_", , , vbTextCompare)
        Value = Replace(Value, "<", "_", , , vbTextCompare)
        Value = Replace(Value, ">", "_", , , vbTextCompare)
        Value = Replace(Value, "(", "_", , , vbTextCompare)
        Value = Replace(Value, ")", "_", , , vbTextCompare)
        Value = StrConv(Value, vbProperCase)
        Return Value
    End Function

    ''' <summary>
    ''' Calls RetrieveConfig first so the generator gets the stored settings, not values left in
    ''' memory; DbGenerator must already exist. With no settings loaded, the generator keeps its
    ''' defaults.
    ''' </summary>
    Private Sub GetDBSetting()
        RetrieveConfig()

        If ClsLogicDashboardSettings IsNot Nothing Then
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
            DbGenerator.DashboardDefauldDateRange = ClsLogicDashboardSettings.DashboardDefauldDateRange
            DbGenerator.LabelIntersectAction = ClsLogicDashboardSettings.LabelIntersectAction
            DbGenerator.DrillDownChartType = ClsLogicDashboardSettings.DrillDownChartType
            DbGenerator.PlotTablesOnly = ClsLogicDashboardSettings.PlotTablesOnly
            DbGenerator.IncludeSparklines = ClsLogicDashboardSettings.IncludeSparklines
            DbGenerator.ShowDataLabelsInPieChart = ClsLogicDashboardSettings.ShowDataLabelsInPieChart
            DbGenerator.AddPivotReportInDashboard = ClsLogicDashboardSettings.AddPivotReportInDashboard

            DbGenerator.DashboardDateGrouping = ClsLogicDashboardSettings.DashboardDateGrouping

            'Pivot Settings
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
    ''' Only the exact, case-sensitive text "Chart" selects the chart dates; any other value selects
    ''' the table dates. Comparing with Nothing means comparing with the default Date, so dates
    ''' never set leave the boxes unchanged.
    ''' </summary>
    Public Sub SetDateRange(paraType As String)
        RetrieveConfig()
        If ClsLogicDashboardSettings IsNot Nothing Then
            If paraType = "Chart" Then
                If CDate(ClsLogicDashboardSettings.ChartFromDate) <> Nothing And CDate(ClsLogicDashboardSettings.ChartToDate) <> Nothing Then
                    TxtDateFrom.Text = ClsLogicDashboardSettings.ChartFromDate
                    TxtDateTo.Text = ClsLogicDashboardSettings.ChartToDate
                End If
            Else
                If CDate(ClsLogicDashboardSettings.TableFromDate) <> Nothing And CDate(ClsLogicDashboardSettings.TableToDate) <> Nothing Then
                    TxtDateFrom.Text = ClsLogicDashboardSettings.TableFromDate
                    TxtDateTo.Text = ClsLogicDashboardSettings.TableToDate
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the path with the application the shell associates with it.
    ''' </summary>
    Public Sub StartProcess(paraPath As String)
        Process.Start(paraPath)
    End Sub

    ''' <summary>
    ''' DoEvents lets the label repaint while generation runs on the UI thread.
    ''' </summary>
    Private Sub DbGenerator_Status(ByVal Status As String) Handles DbGenerator.Status
        lblStatusMain.Text = Status
        DoEvents()
    End Sub

    ''' <summary>
    ''' Builds a pivot report. With DoNotClearPage False, it creates and writes its own file. With
    ''' True, it adds the pivot as a tab titled "Pivot Report" to DashboardAdv's dbPage and leaves
    ''' writing and disposal to DashboardAdv.
    ''' </summary>
    Public Sub PivotTable(ByVal ParaPath As String, ByVal AddDateTimeWithReportName As Boolean, ByVal DoNotClearPage As Boolean)
        Try
            If DoNotClearPage = False Then dbPage = Nothing

            Dim Table = PropGridRep.ToDataTable(True)

            Dim myPeriod As String = ""
            If IsDate(PropClass.Properties.StartDate) Then myPeriod = "For Period " & PropClass.Properties.StartDate & " To " & PropClass.Properties.EndDate
            Dim RptTitle As String
            RptTitle = VarTitle
            If Trim(RptTitle) = "" Then RptTitle = PropClass.Properties.ConfigStrings.RptName
            ' In tab mode the title and period are replaced so the tab does not repeat the
            ' dashboard heading.
            If DoNotClearPage = True Then
                RptTitle = "Pivot Report"
                myPeriod = ""
            End If

            DbGenerator = New LogicDashboard(RptTitle, myPeriod)

            GetDBSetting()

            ' Named without the "DB_" prefix and given a "_Pivot" suffix, so it is told apart from
            ' dashboard files.
            Dim baseName As String = PropClass.Properties.ConfigStrings.RptCode & "_" & System.Guid.NewGuid.ToString("N")
            If AddDateTimeWithReportName = True Then baseName = GetFileName(PropClass.Properties.ConfigStrings.RptName) & Date.Now.ToString("dd_MM_yyyy_hh_mm_ss")
            Dim filePath As String = ParaPath & "\" & baseName & "_Pivot.html"
            DashboardFile = filePath

            ' Standalone calls start a new page with the pivot flag; calls from DashboardAdv find
            ' its page and add the pivot as a tab.
            If dbPage Is Nothing Then
                dbPage = DbGenerator.GeneratePage(Table, True)

                DbGenerator_Status("Generating Pivot Report...")
                If ClsLogicDashboardSettings IsNot Nothing Then
                    Select Case ClsLogicDashboardSettings.PivotPageTemplate
                        Case "Template 1"
                            dbPage.PageTemplate = dbPage.enumPageTemplate.Template1
                        Case "Template 2"
                            dbPage.PageTemplate = dbPage.enumPageTemplate.Template2
                        Case "Template 3"
                            dbPage.PageTemplate = dbPage.enumPageTemplate.Template3
                        Case "Template 4"
                            dbPage.PageTemplate = dbPage.enumPageTemplate.Template4
                        Case "Template 5"
                            dbPage.PageTemplate = dbPage.enumPageTemplate.Template5
                    End Select
                Else
                    dbPage.PageTemplate = dbPage.enumPageTemplate.Template1
                End If
            Else
                dbPage.AddPageInTab(DbGenerator.GeneratePage(Table, True))
            End If

            ' Only a standalone pivot writes its file and announces it; in tab mode DashboardAdv
            ' writes the combined page.
            If DoNotClearPage = False Then

                Dim dbScript As New StringBuilder
                Dim dbScriptPath As String = Path.Combine(ClsLogicGlobal.InstallPath, "dbscripts")
                Dim dbScriptCDNPath As String
                Dim dbScriptCDNFolder As String
                dbScriptPath = "file://" & dbScriptPath
                dbScriptPath = Replace(dbScriptPath, "\", "/")
                dbScriptCDNPath = "https://cdn.example/dbcdn/dbscripts"
                If WinHelpers.ApplicationMode = AppMode.Development Then dbScriptPath = dbScriptCDNPath
                dbScriptCDNFolder = ""

                dbScript.AppendLine(dbPage.Build(dbScriptPath, dbScriptCDNPath))

                File.WriteAllText(filePath, dbScript.ToString)


                DbGenerator_Status("")
                PropHtmlFilePath = filePath
                If PropLoadOnStartup Then
                    PropHtmlFilePath = filePath
                Else
                    RaiseEvent EventLoadDashboard(filePath)
                End If

            End If


        Catch ex As Exception
            If SilentMode Then
                Throw ex
            End If
            DisplayError(ex)
        Finally
            ' In tab mode the generator and page are left alive because DashboardAdv still builds
            ' and disposes them.
            If DoNotClearPage = False Then
                If DbGenerator IsNot Nothing Then DbGenerator.Dispose()
                DbGenerator = Nothing
                If dbPage IsNot Nothing Then dbPage.Dispose()
                dbPage = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Writes a standalone pivot to the given folder without a timestamp.
    ''' </summary>
    Public Sub PivotTable(ByVal ParaPath As String)
        PivotTable(ParaPath, False, False)
    End Sub

    ''' <summary>
    ''' Writes a standalone pivot to the default report folder.
    ''' </summary>
    Public Sub PivotTable()
        PivotTable(VarReportPath, False, False)
    End Sub

    ''' <summary>
    ''' Opens the settings dialog modally for this report code.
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
    ''' Takes the dialog's settings, but RetrieveConfig then re-reads the database; if a stored
    ''' configuration exists it replaces them, so the dialog's object remains only when nothing is
    ''' stored.
    ''' </summary>
    Private Sub ClsDBSettings_FormClosed(sender As Object, e As LogicFormClosedEventArgs) Handles ClsDBSettings.FormClosed
        Try
            ClsLogicDashboardSettings = ClsDBSettings.PropLogicDashboard
            RetrieveConfig()
        Catch ex As Exception
            DisplayError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the stored report title back on the window when one exists.
    ''' </summary>
    Private Sub ComboConfiguration_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboConfiguration.SelectedIndexChanged
        If Trim(VarTitle) <> "" Then
            Me.Text = VarTitle
        End If
    End Sub

#End Region

End Class
