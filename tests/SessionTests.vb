Imports Logic.NET.LogicCommDll
Imports Logic.NET.Shared
Imports Logic.NET.UI.Wrapper.Dashboards
Imports Xunit

''' <summary>The login (SharedMethods is one session per process, so these run one at a time) and the settings model.</summary>
<Collection("Session")>
Public Class SessionTests

    ''' <summary>A new login over fresh databases for user 2, a clerk of "Retail One".</summary>
    Public Shared Sub NewLogin()
        ' Dropping the current session first means the new login does not pick up state from an
        ' earlier test in this collection.
        SharedMethods.Dispose()
        Dim Folder As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "testdata")
        ' Removing the folder left by an earlier login lets the company database be built again
        ' from its schema.
        If IO.Directory.Exists(Folder) Then IO.Directory.Delete(Folder, True)
        SharedMethods.OpenCompanyInfo()
        ' These rows go into the company database after it is opened and before OpenConnections
        ' runs, because the assertions read the user and company that OpenConnections loads.
        Exec(SharedMethods.DbCompanyInfo, "INSERT INTO User_Det (User_Code, User_Name, Group_Code, Supervisor) VALUES (2, 'CLERK', 0, 0)",
             "UPDATE Company SET Company_Name = 'Retail One'",
             "INSERT INTO User_Access_Rights (User_Code, Access_Right, Access_Value) VALUES (2, 'Team_Allocation', '1')")
        SharedMethods.OpenConnections()
    End Sub

    <Fact>
    Public Sub OpenConnectionsFillsTheUserAndCompany()
        NewLogin()
        With SharedMethods.ClsLOGICGlobal
            Assert.Equal(2, .User_Code)
            ' This matches Supervisor = 0 in the row inserted for user 2.
            Assert.False(.IsSupervisorUser)
            Assert.Equal("Retail One", .PropClsCompanyDetails.CompanyName)
            Assert.Equal("Main Branch", .Cod_BranchName)
            Assert.Equal("SH01", .Cod_Sh)
            ' The year runs from 1 April to 31 March, the same split AddSale uses to choose its
            ' year tables.
            Assert.Equal(#4/1/2026#, .Cod_Dt1)
            Assert.Equal(#3/31/2027#, .Cod_Dt2)
            ' InstallPath is the base directory with any trailing slash trimmed.
            Assert.Equal(AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c), .InstallPath)
        End With
        ' The shared global object and the one held by the shared base session must be the same
        ' instance.
        Assert.Same(SharedMethods.ClsLOGICGlobal, SharedMethods.ClsGlobalBaseShared.ClsLogicGlobal)
    End Sub

    <Fact>
    Public Sub AccessRightsAreGrantedByTheirRowOrToASupervisor()
        NewLogin()
        ' The Team_Allocation row inserted by NewLogin stores the value "1".
        Assert.Equal("1", SharedMethods.ClsAccessRights.GetAccessSQL(ClassAccessRights.Access_Rights.Team_Allocation))
        ' This right has no row for user 2.
        Assert.NotEqual("1", SharedMethods.ClsAccessRights.GetAccessSQL(ClassAccessRights.Access_Rights.DashBoard_EI_Files_Flder))
        SharedMethods.ClsLOGICGlobal.IsSupervisorUser = True
        ' As a supervisor, the same user is granted the right that was refused above.
        Assert.Equal("1", SharedMethods.ClsAccessRights.GetAccessSQL(ClassAccessRights.Access_Rights.DashBoard_EI_Files_Flder))
    End Sub

End Class

''' <summary>
''' Unlike SessionTests, these tests run on their own sessions from NewSession and do not touch
''' SharedMethods.
''' </summary>
Public Class SettingsTests

    Private Function OpenSettings(ByVal Session As ClassGlobalBase) As ClassUIDBSettings
        Logic.NET.Win.Base.LogicFormWrapper.FormsManager = Nothing ' headless, whatever the shell tests registered
        ' Report code 5 matches the Rpt_Cfg row that each test inserts.
        Dim Settings As New ClassUIDBSettings(Session) With {.PropRptCode = 5}
        ' The tests drive the controls only after ShowDialog returns.
        Settings.ShowDialog()
        Return Settings
    End Function

    <Fact>
    Public Sub SettingsLoadIntoTheWrappersAndSaveBack()
        Dim Session = NewSession()
        Dim Db = Session.ClsLogicGlobal.PropLogicDB
        Exec(Db, "INSERT INTO Rpt_Cfg (Rpt_Code, Rpt_Name) VALUES (5, 'Daily Sales')")
        Dim Settings = OpenSettings(Session)
        ' With no settings row stored yet, the title comes from the report's name in Rpt_Cfg.
        Assert.Equal("Daily Sales", Settings.txtTitle.Text)
        Settings.txtTitle.Text = "Shop Sales"
        Settings.chkLoadChartOnStartup.Checked = True
        Settings.cmbThemes.Text = "gradient-lime"
        Settings.lstDateGrouping.SetItemChecked(2, True)
        Settings.btnSave.RaiseClick(New Logic.NET.Win.Base.LogicClickEventArgs)
        Assert.Equal(Logic.NET.Win.Base.LogicDialogResult.OK, Settings.DialogResult)

        ' The saved row is keyed by report 5 and by user 1, the session's user.
        Dim Row As DataRow = Db.ExecuteQuery("SELECT * FROM QV_Rpt_Access WHERE ReportCode = 5 AND UserCode = 1").Rows(0)
        Assert.Equal("Shop Sales", Row("ReportTitle"))
        Assert.Equal(True, Row("Load_Chart_On_Startup"))
        ' Settings such as the chart theme are stored as JSON in Adv_DB_Settings.
        Assert.Contains("""ChartTheme"":""gradient-lime""", CStr(Row("Adv_DB_Settings")))

        ' A second dialog must read every saved value back into its controls.
        Settings = OpenSettings(Session)
        Assert.Equal("Shop Sales", Settings.txtTitle.Text)
        Assert.True(Settings.chkLoadChartOnStartup.Checked)
        Assert.Equal("gradient-lime", Settings.cmbThemes.Text)
        Assert.True(Settings.lstDateGrouping.GetItemChecked(2))
        Settings.txtTitle.Text = "Daily Sales"
        Settings.chkLoadPivotOnStartup.Checked = True
        Settings.btnSave.RaiseClick(New Logic.NET.Win.Base.LogicClickEventArgs)
        Dim Rows = Db.ExecuteQuery("SELECT * FROM QV_Rpt_Access")
        ' The second save updates the existing row rather than adding one.
        Assert.Equal(1, Rows.Rows.Count)
        Assert.Equal("", Rows.Rows(0)("ReportTitle"))
        Assert.Equal(True, Rows.Rows(0)("Load_Pivot_On_Startup"))
    End Sub

    <Fact>
    Public Sub AFailedSaveRollsBack()
        Dim Session = NewSession()
        Dim Db = Session.ClsLogicGlobal.PropLogicDB
        ' The trigger aborts every insert into QV_Rpt_Access, so the save fails.
        Exec(Db, "INSERT INTO Rpt_Cfg (Rpt_Code, Rpt_Name) VALUES (5, 'Daily Sales')",
             "CREATE TRIGGER NoTitles AFTER INSERT ON QV_Rpt_Access BEGIN SELECT RAISE(ABORT, 'refused'); END")
        Dim Settings = OpenSettings(Session)
        Settings.txtTitle.Text = "Shop Sales"
        Settings.btnSave.RaiseClick(New Logic.NET.Win.Base.LogicClickEventArgs)
        Assert.NotEqual(Logic.NET.Win.Base.LogicDialogResult.OK, Settings.DialogResult)
        ' ExecuteScaler returns COUNT(*) as a Long, hence 0L.
        Assert.Equal(0L, Db.ExecuteScaler("SELECT COUNT(*) FROM QV_Rpt_Access"))
        ' This runs after the failed save, and the row is still there after the rollback below.
        ' That shows the failed save left no open transaction to take later statements with it.
        Db.Execute("INSERT INTO Branch_Mst (Branch_Code, Branch_Name) VALUES (9, 'After')")
        Db.RollBackTransaction()
        Assert.Equal(1L, Db.ExecuteScaler("SELECT COUNT(*) FROM Branch_Mst WHERE Branch_Code = 9"))
    End Sub

End Class
