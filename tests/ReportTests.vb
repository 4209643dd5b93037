Imports System.Web.Script.Serialization
Imports Logic.NET.GlobalClasses
Imports Logic.NET.HTMLDashboards
Imports Logic.NET.LogicCommDll
Imports Logic.NET.ReportGrid
Imports Logic.NET.UI.Wrapper.Dashboards
Imports Xunit

''' <summary>
''' Each test builds its own session through NewSession, so these tests share no database files.
''' </summary>
Public Class ReportTests

    ''' <summary>A session with sales over the last week and stored settings (chart and table ranges: the 7 days to yesterday) for the given reports.</summary>
    Private Function SessionWithSales(ParamArray Flags As String()) As ClassGlobalBase
        ' The session's user is 1 and its shop code is SH01; the first test uses that shop code to
        ' find the generated pages.
        Dim Session = NewSession()
        Dim Db = Session.ClsLogicGlobal.PropLogicDB
        ' Calendar days cover the 8 days before today, so all three sales below join to a calendar
        ' day.
        AddMasters(Db, Enumerable.Range(1, 8).Select(Function(d) Today.AddDays(-d)).ToArray)
        ' Sales 1 and 2 fall inside the range of the 7 days to yesterday, giving 300 + 420 = 720
        ' and a quantity of 3 + 4 = 7.
        AddSale(Db, 1, Today.AddDays(-2), 3, 300)
        AddSale(Db, 2, Today.AddDays(-3), 4, 420)
        ' Sale 3 is 8 days back, just outside that range, so its 4321.5 and its quantity of 50
        ' must not appear in a page built for the range.
        AddSale(Db, 3, Today.AddDays(-8), 50, 4321.5)
        ' Index 2 stands for days -7 to -1 in the viewer test's table, so every stored settings
        ' row carries the 7 days to yesterday for both chart and table.
        Dim Json As String = New JavaScriptSerializer().Serialize(New LogicDashboard With {.LoadChartOnStartupDateRangeIndex = 2, .LoadTableOnStartupDateRangeIndex = 2})
        For Each Flag In Flags
            ' Each flag is "user:report:kind". The kind "chart" sets only the chart flag, "pivot"
            ' sets only the pivot flag, and any other word, such as "none", sets neither but still
            ' stores a row.
            Dim Parts = Flag.Split(":"c)
            Db.ExecuteNonQuery("INSERT INTO QV_Rpt_Access (UserCode, ReportCode, Load_Chart_On_Startup, Load_Pivot_On_Startup, Adv_DB_Settings) VALUES (@p0, @p1, @p2, @p3, @p4)",
                               CInt(Parts(0)), CInt(Parts(1)), Parts(2) = "chart", Parts(2) = "pivot", Json)
        Next
        Return Session
    End Function

    ''' <summary>
    ''' Keeps the rows' order, so the tests' array comparisons also check the order in which the
    ''' loader lists reports.
    ''' </summary>
    Private Function ReportCodes(ByVal Dt As DataTable) As Integer()
        Return Dt.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("Rpt_Code"))).ToArray
    End Function

    <Fact>
    Public Sub StartupLoaderWritesTheFlaggedChartAndPivotPages()
        ' User 1 flags report 101 for a chart and report 102 for a pivot.
        Dim Session = SessionWithSales("1:101:chart", "1:102:pivot")
        Dim Classes As New ClassGlobalClasses(Session)
        Dim Statuses As New List(Of String)
        Dim Generated As Boolean
        Using Loader As New ClassLoadDBOnStartup(Session)
            ' The loader asks through this event for the report class behind a name, and the
            ' handler resolves it with ClassGlobalClasses.
            AddHandler Loader.GetReportClassObject, Sub(Name, Viewer) Viewer.PropClass = Classes.ClsGetReportClasses.GetReportClass(Name)
            AddHandler Loader.StatusChanged, Sub(s) Statuses.Add(s)
            AddHandler Loader.DashboardsDataGenerated, Sub() Generated = True
            Loader.GetObjectsToLoadOnStartup()
            Assert.True(Generated)
            ' Two reports were flagged, yet the test expects exactly one status message.
            Assert.Equal({"Generating...Sales Lines"}, Statuses)
            Assert.Equal({"Chart", "Pivot"}, Loader.LstFile.Select(Function(f) f.Type).OrderBy(Function(t) t).ToArray)
            ' The pages land under the session's InstallPath, in the shop folder SH01 and then
            ' Reports.
            Dim Reports As String = IO.Path.Combine(Session.ClsLogicGlobal.InstallPath, "SH01", "Reports")
            Dim Chart As String = IO.File.ReadAllText(Loader.LstFile.Single(Function(f) f.Type = "Chart").Path)
            Dim Pivot As String = IO.File.ReadAllText(Loader.LstFile.Single(Function(f) f.Type = "Pivot").Path)
            Assert.Equal(2, IO.Directory.GetFiles(Reports, "*.html").Length)
            ' 720 is the amount total and 7 the quantity total of sales 1 and 2.
            Assert.Contains("> 720</div>", Chart)
            Assert.Contains("> 7</div>", Chart)
            Assert.DoesNotContain("4321.5", Chart)
            Assert.Contains("ejPivotGrid", Pivot)
            ' The pivot page holds its data as JSON, where the amount shows as 720.
            Assert.Contains("""Amount"":720", Pivot)
        End Using
    End Sub

    <Fact>
    Public Sub GenerateDashboardAndPivotWriteIntoTheFolderOrReportTheError()
        Dim Session = SessionWithSales()
        Dim Report As ILogicReport = New ClassGlobalClasses(Session).ClsGetReportClasses.GetReportClass("classsaleslines")
        ' The range is from 7 days back to today, so sales 1 and 2 fall in it and sale 3, 8 days
        ' back, does not.
        Report.Properties.StartDate = Today.AddDays(-7)
        Report.Properties.EndDate = Today
        ' The grid's data source is filled before either page is generated.
        Report.Properties.GridRep.DataSource = Report.GetReportData()
        Dim Folder As String = IO.Path.Combine(Session.ClsLogicGlobal.InstallPath, "out")
        IO.Directory.CreateDirectory(Folder)
        Using Loader As New ClassLoadDBOnStartup(Session)
            Dim Page = Loader.GenerateDashboard(Report, Folder, 1)
            Dim Pivot = Loader.GeneratePivotReport(Report, Folder, 1)
            Assert.Equal("", Page.ErrorMessage)
            Assert.StartsWith(IO.Path.Combine(Folder, "Sales_Lines"), Page.Path.Replace("\", "/"))
            Assert.Contains("720", IO.File.ReadAllText(Page.Path))
            Assert.EndsWith("_Pivot.html", Pivot.Path)
            Assert.True(IO.File.Exists(Pivot.Path))
            ' The "missing" folder is never created. The call is expected to return an error
            ' message rather than throw.
            Dim Failed = Loader.GenerateDashboard(Report, IO.Path.Combine(Folder, "missing"), 1)
            Assert.NotEqual("", Failed.ErrorMessage)
        End Using
    End Sub

    <Fact>
    Public Sub StartupListHoldsOnlyTheUsersFlaggedAndAllocatedReports()
        ' Report 102 for user 1 is stored with neither flag, and the last two flags belong to user
        ' 2.
        Dim Session = SessionWithSales("1:101:chart", "1:102:none", "2:102:pivot", "2:101:chart")
        Using Loader As New ClassLoadDBOnStartup(Session)
            ' User 1 is a supervisor, and only report 101 is both theirs and flagged.
            Assert.Equal({101}, ReportCodes(Loader.GetStartupDBDetails))
        End Using

        Dim Db = Session.ClsLogicGlobal.PropLogicDB
        Exec(Session.ClsLogicGlobal.PropCompanyInfo, "INSERT INTO User_Det (User_Code, User_Name, Group_Code, Supervisor) VALUES (2, 'CLERK', 0, 0)")
        ' Menu entry 10 lists user 2 in its User_Rights, and its child entry 11 links to report
        ' 102.
        Exec(Db, "INSERT INTO Rpt_MyReps (Code, Rpt_Type, Menu_P_Code, User_Rights) VALUES (10, 'RPT', 0, '2,5')",
             "INSERT INTO Rpt_MyReps (Code, Rpt_Type, Menu_P_Code, Rpt_Code, Link_Lvl_Code) VALUES (11, 'RPT', 10, 102, 10)")
        Session.ClsLogicGlobal.User_Code = 2
        Using Loader As New ClassLoadDBOnStartup(Session)
            ' User 2 gets both flagged reports, 102 first, whether a supervisor or not.
            Assert.Equal({102, 101}, ReportCodes(Loader.GetStartupDBDetails))
            Session.ClsLogicGlobal.IsSupervisorUser = False
            Assert.Equal({102, 101}, ReportCodes(Loader.GetStartupDBDetails))
            Exec(Session.ClsLogicGlobal.PropCompanyInfo, "INSERT INTO User_Access_Rights (User_Code, Access_Right, Access_Value) VALUES (2, 'Team_Allocation', '1')")
            ' With the Team_Allocation right granted, the list narrows to 102, the only report
            ' reached through menu entry 10.
            Assert.Equal({102}, ReportCodes(Loader.GetStartupDBDetails))
        End Using
    End Sub

    <Fact>
    Public Sub ViewerDateRangesFollowTheStoredIndexes()
        Dim Session = NewSession()
        Dim Ser As New JavaScriptSerializer
        ' index -> (from, to) in days from today: chart/table ranges end yesterday, the default range ends today.
        Dim ChartRanges = {({0, 0}), ({-1, -1}), ({-7, -1}), ({-15, -1}), ({-30, -1})}
        ' At index 2 the default range is 7 days that include today, while the chart range is 7
        ' days that end yesterday.
        Dim DefaultRanges = {({0, 0}), ({-1, -1}), ({-6, 0}), ({-14, 0}), ({-29, 0})}
        For Index = 0 To 4
            ' Each pass leaves exactly one settings row for report 101.
            Session.ClsLogicGlobal.PropLogicDB.ExecuteNonQuery("DELETE FROM QV_Rpt_Access")
            Session.ClsLogicGlobal.PropLogicDB.ExecuteNonQuery("INSERT INTO QV_Rpt_Access (UserCode, ReportCode, Adv_DB_Settings) VALUES (1, 101, @p0)",
                Ser.Serialize(New LogicDashboard With {.LoadChartOnStartupDateRangeIndex = Index, .LoadTableOnStartupDateRangeIndex = 4 - Index, .DashboardDefauldDateRange = Index}))
            Dim Viewer As New ClassUIDBViewer(Session) With {.PropRptCode = 101}
            ' Loading the form fills the date boxes from the default range, and SetDateRange then
            ' switches them to the chart or table range.
            Viewer.RaiseFormLoad(EventArgs.Empty)
            Assert.Equal({Today.AddDays(DefaultRanges(Index)(0)), Today.AddDays(DefaultRanges(Index)(1))}, {CDate(Viewer.TxtDateFrom.Text), CDate(Viewer.TxtDateTo.Text)})
            Viewer.SetDateRange("Chart")
            Assert.Equal({Today.AddDays(ChartRanges(Index)(0)), Today.AddDays(ChartRanges(Index)(1))}, {CDate(Viewer.TxtDateFrom.Text), CDate(Viewer.TxtDateTo.Text)})
            Viewer.SetDateRange("Table")
            Assert.Equal({Today.AddDays(ChartRanges(4 - Index)(0)), Today.AddDays(ChartRanges(4 - Index)(1))}, {CDate(Viewer.TxtDateFrom.Text), CDate(Viewer.TxtDateTo.Text)})
        Next
    End Sub

End Class
