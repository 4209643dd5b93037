Imports System.Reflection
Imports System.Windows.Forms
Imports Logic.NET.Shared
Imports Logic.NET.UI.Controls
Imports Logic.NET.UI.Dashboards
Imports Logic.NET.UI.WinControls
Imports Logic.NET.UI.Wrapper.Dashboards
Imports Logic.NET.Win.Base
Imports Xunit

''' <summary>The real forms over their wrappers, and the dashboard program's start. They share the login, so they run with the session tests.</summary>
<Collection("Session")>
Public Class FormTests

    ''' <summary>
    ''' Reads a property, or failing that a field, of any visibility. Passing a Type reads a static
    ''' member, since the instance argument is then Nothing and a static field ignores the Type
    ''' given to GetValue. A name that is neither ends in a NullReferenceException on the Nothing
    ''' returned by GetField.
    ''' </summary>
    Private Shared Function Member(ByVal Target As Object, ByVal Name As String) As Object
        Dim Flags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim T As Type = If(TypeOf Target Is Type, CType(Target, Type), Target.GetType)
        Dim P = T.GetProperty(Name, Flags)
        Return If(P IsNot Nothing, P.GetValue(If(TypeOf Target Is Type, Nothing, Target)), T.GetField(Name, Flags).GetValue(Target))
    End Function

    ''' <summary>
    ''' Invokes a non-public method by name, statically when given a Type. Public methods are not
    ''' searched, so such a name leaves GetMethod returning Nothing and the Invoke throws; an
    ''' overloaded name makes GetMethod throw AmbiguousMatchException.
    ''' </summary>
    Private Shared Function CallPrivate(ByVal Target As Object, ByVal Name As String, ParamArray Args As Object()) As Object
        Dim T As Type = If(TypeOf Target Is Type, CType(Target, Type), Target.GetType)
        Return T.GetMethod(Name, BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.NonPublic).Invoke(If(TypeOf Target Is Type, Nothing, Target), Args)
    End Function

    <Fact>
    Public Sub ControlsFollowTheirWrappersAndPassTheUserOn()
        Dim Owner As New LogicFormWrapper
        Dim Label As New ClassLogicLabelWrapper(Owner) With {.Text = "Status"}
        ' The control is bound after the wrapper already has text; the changes made after binding
        ' must reach the control.
        Dim UILabel As New ucLogicLabelSimple With {.UIWrapper = Label}
        Label.Text = "Ready"
        Label.Visible = False
        Assert.Equal("Ready", UILabel.Text)
        Assert.False(UILabel.Visible)

        Dim Combo As New ClassLogicComboBoxWrapper(Owner)
        Combo.Items.AddRange({"Today", "Last 7 Days"})
        Dim UICombo As New ucLogicCombo(New System.ComponentModel.Container) With {.UIWrapper = Combo}
        ' Setting the wrapper's text to an item's text is expected to select that item in the
        ' control, here index 1.
        Combo.Text = "Last 7 Days"
        Assert.Equal(1, UICombo.SelectedIndex)
        Dim Picked As Integer = -1
        ' The handler records the wrapper's own index when the event fires, which shows that the
        ' control's selection was copied back before the event was raised.
        AddHandler Combo.SelectedIndexChanged, Sub() Picked = Combo.SelectedIndex
        UICombo.SelectedIndex = 0
        Assert.Equal(0, Picked)

        Dim Dates As New ClassLogicDateControlWrapper(Owner)
        Dim UIDate As New ucLogicDateTextBox With {.UIWrapper = Dates}
        ' The date box passes text the other way, from control to wrapper.
        UIDate.Text = "01-04-2026"
        Assert.Equal("01-04-2026", Dates.Text)

        Dim Options As New ClassLogicCheckedListBoxWrapper(Owner) With {.List = {"Zoom", "3D"}}
        Dim UIOptions As New CheckedListBox
        ' Bind links a plain CheckedListBox to the wrapper, and checks are expected to travel both
        ' ways.
        UIBinding.Bind(UIOptions, Options)
        Options.SetItemChecked(1, True)
        Assert.True(UIOptions.GetItemChecked(1))
        UIOptions.SetItemChecked(0, True)
        Assert.True(Options.GetItemChecked(0))

        Dim Button As New ClassLogicButtonWrapper(Owner)
        Dim Clicks As Integer
        AddHandler Button.Click, Sub() Clicks += 1
        Dim UIButton As New ucLogicButtonSimple With {.UIWrapper = Button}
        ' A click on the control must raise the wrapper's Click exactly once.
        UIButton.PerformClick()
        Assert.Equal(1, Clicks)
    End Sub

    <Fact>
    Public Sub FormsManagerBuildsTheFormOfEachWrapper()
        SessionTests.NewLogin()
        Using Manager As New ClassDashboardFormsManager
            Assert.IsType(Of FrmDBSettings)(Manager.GetForm(New ClassUIDBSettings(SharedMethods.ClsGlobalBaseShared)))
            Assert.IsType(Of FrmDBViewer)(Manager.GetForm(New ClassUIDBViewer(SharedMethods.ClsGlobalBaseShared)))
            ' A wrapper with no matching form type gets Nothing rather than an exception.
            Assert.Null(Manager.GetForm(New LogicFormWrapper With {.Name = "ClassUIRepForm"}))
        End Using
    End Sub

    <Fact>
    Public Sub SettingsFormSavesWhatItsControlsHold()
        SessionTests.NewLogin()
        ' Report code 101 is the key under which the saved settings row is looked up below.
        Dim Settings As New ClassUIDBSettings(SharedMethods.ClsGlobalBaseShared) With {.PropRptCode = 101}
        Using Form As New FrmDBSettings(Settings)
            Form.Show()
            Application.DoEvents()
            ' The controls are found by name inside the form's first child container, so renaming
            ' them or changing that nesting breaks these lines.
            CType(Form.Controls(0).Controls("txtTitle"), TextBox).Text = "Branch sales"
            CType(Form.Controls(0).Controls("chkLoadPivotOnStartup"), CheckBox).Checked = True
            CType(Form.Controls(0).Controls("cmbThemes"), ComboBox).SelectedItem = "flat-lime"
            Settings.UIForm = Nothing ' the confirmation then goes to the output, not to a modal box
            CType(Form.Controls(0).Controls("btnSave"), Button).PerformClick()
        End Using
        ' The saved row is read for report 101 and user code 2; Rows(0) throws if the save wrote
        ' nothing.
        Dim Row As DataRow = SharedMethods.DbLogicDb.ExecuteQuery("SELECT * FROM QV_Rpt_Access WHERE ReportCode = 101 AND UserCode = 2").Rows(0)
        Assert.Equal("Branch sales", Row("ReportTitle"))
        Assert.Equal(True, Row("Load_Pivot_On_Startup"))
        ' The theme is expected inside the Adv_DB_Settings text as a quoted "ChartTheme" key and
        ' value, not in a column of its own.
        Assert.Contains("""ChartTheme"":""flat-lime""", CStr(Row("Adv_DB_Settings")))
    End Sub

    <Fact>
    Public Sub StartAddsTheMissingSettingColumnsOnce()
        SessionTests.NewLogin()
        ' The table is rebuilt with only its first four columns, so the startup check has three to
        ' add.
        SharedMethods.DbLogicDb.Execute("DROP TABLE QV_Rpt_Access")
        SharedMethods.DbLogicDb.Execute("CREATE TABLE QV_Rpt_Access (Code int IDENTITY(1,1) PRIMARY KEY, UserCode int, ReportCode int, ReportTitle nvarchar(250))")
        ' ModMain is found by name through reflection, and DBSettingsExists, being non-public, is
        ' called through CallPrivate.
        Dim ModMain As Type = Assembly.Load("Logic.NET.Dashboard.Startup").GetType("Logic.NET.Dashboard.Startup.ModMain")
        Assert.True(CallPrivate(ModMain, "DBSettingsExists"))
        ' A second call must also succeed once the columns exist, so the check must not fail on
        ' columns already present.
        Assert.True(CallPrivate(ModMain, "DBSettingsExists"))
        Dim Columns = SharedMethods.DbLogicDb.ExecuteQuery("SELECT * FROM QV_Rpt_Access").Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray
        ' The added columns follow the existing ones, in this order.
        Assert.Equal({"Code", "UserCode", "ReportCode", "ReportTitle", "Load_Chart_On_Startup", "Load_Pivot_On_Startup", "Adv_DB_Settings"}, Columns)
        ' A column that can't be added means the module is missing.
        SharedMethods.DbLogicDb.Execute("DROP TABLE QV_Rpt_Access")
        ' With a view in the table's place the columns cannot be added, and the check is expected
        ' to return False rather than throw.
        SharedMethods.DbLogicDb.Execute("CREATE VIEW QV_Rpt_Access AS SELECT 1 As Code")
        Assert.False(CallPrivate(ModMain, "DBSettingsExists"))
    End Sub

    <Fact>
    Public Sub ShellOpensViewersForKnownReportsOnly()
        SessionTests.NewLogin()
        Using Dashboard As New ClassDashboard
            ' The MDI shell is created first; the later steps reach it through the private
            ' _MdiContainer member.
            Dashboard.RunProgram("MDI")
            Dim Shell As Form = CType(Member(Dashboard, "_MdiContainer"), Form)
            Dim Menu As DataTable = CType(Shell.GetType.GetMethod("GetMenuRows").Invoke(Shell, Nothing), DataTable)
            Assert.Equal({"Sales Lines", "Sales by Payment Mode"}, Menu.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Rpt_Name"))).ToArray)
            ' An unknown program name with a report code must neither throw nor open a viewer.
            Dashboard.RunProgram("NoSuchReport", 101)
            ' With its class name cleared, this menu row must open nothing when clicked.
            Menu.Rows(1)("Class_Name") = DBNull.Value
            ' The handler is called with the row's DataRowView, taken from the table's default
            ' view.
            CallPrivate(Dashboard, "MenuClickHandler", Menu.DefaultView(1))
            Assert.Empty(Shell.MdiChildren.OfType(Of FrmDBViewer))
            CallPrivate(Dashboard, "MenuClickHandler", Menu.DefaultView(0))
            ' Single fails unless exactly one viewer was opened for the first report.
            Dim Viewer As FrmDBViewer = Shell.MdiChildren.OfType(Of FrmDBViewer).Single
            Dim AllBranches As ToolStripItem = CType(Member(Viewer, "ToolStripMain"), ToolStrip).Items("ALLBRANCHES")
            Assert.Equal("All Branches", AllBranches.Text)
            AllBranches.PerformClick()
            ' The all-branches button changes the status text of the report class behind the
            ' viewer.
            Assert.Equal("Lines of every branch", CType(Member(Viewer, "ClsUIDBViewer"), ClassUIDBViewer).PropClass.Properties.StatusStr)
            ' A modal message box blocks PerformClick until it is closed. This Windows Forms timer
            ' keeps ticking in the box's message loop and closes any open form whose type name
            ' contains MessageBox.
            Using Closer As New Timer With {.Interval = 100}
                AddHandler Closer.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name.Contains("MessageBox")).ToList.ForEach(Sub(Box) Box.Close())
                Closer.Start()
                Dim Create As ToolStripItem = CType(Member(Viewer, "ToolStripMain"), ToolStrip).Items("BtnCreate")
                Create.PerformClick() ' no dates: the error message, closed by the timer
                ' After the failed create the button must be enabled again.
                Assert.True(Create.Enabled)
            End Using
            Dashboard.MdiClose()
        End Using
    End Sub

    <Fact>
    Public Sub InitializeMakesTheTransferFolderUnderTheShop()
        SessionTests.NewLogin()
        ' Right DashBoard_EI_Files_Flder with value 1 is granted to user 2 before Initialize runs.
        SharedMethods.DbCompanyInfo.Execute("INSERT INTO User_Access_Rights (User_Code, Access_Right, Access_Value) VALUES (2, 'DashBoard_EI_Files_Flder', '1')")
        Using Dashboard As New ClassDashboard
            Dashboard.Initialize()
            ' The folder is expected at SH01\LogicTrf under Retails_dir.
            Assert.True(IO.Directory.Exists(IO.Path.Combine(SharedMethods.ClsLOGICGlobal.Retails_dir, "SH01", "LogicTrf")))
        End Using
    End Sub

    <Fact>
    Public Sub StartupFormDocksATabPerGeneratedPage()
        SessionTests.NewLogin()
        ' A unique temporary page, so that repeated runs do not share a file.
        Dim Page As String = IO.Path.Combine(IO.Path.GetTempPath, Guid.NewGuid.ToString("N") & ".html")
        IO.File.WriteAllText(Page, "<html></html>")
        Using Form As New FrmDBStartup, Loader As New ClassLoadDBOnStartup(SharedMethods.ClsGlobalBaseShared)
            ' One entry has a page; the other has no path, as a failed generation would leave it.
            Loader.LstFile = New List(Of ClassLoadDBOnStartup.DBObjectInfo) From {
                New ClassLoadDBOnStartup.DBObjectInfo With {.Path = Page, .Rpt_Name = "Sales Lines"},
                New ClassLoadDBOnStartup.DBObjectInfo With {.Path = Nothing, .Rpt_Name = "Failed"}}
            ' The loader is set through reflection because the property is not public.
            Form.GetType.GetProperty("clsLoadOnStartup", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Form, Loader)
            ' The Load handler is called directly, since the form is not shown.
            CallPrivate(Form, "FrmLoadOnStartup_Load", Form, EventArgs.Empty)
            CallPrivate(Form, "ShowDashboards")
            Dim Panel = CType(Member(Form, "PnlMain"), WeifenLuo.WinFormsUI.Docking.DockPanel)
            ' Only the entry with a page gets a tab, titled with its report name.
            Assert.Equal({"Sales Lines"}, Panel.Contents.Select(Function(c) c.DockHandler.TabText).ToArray)
            ' VarObjectsToLoad is expected to be 1 once both entries are processed.
            Assert.Equal(1, Member(Form, "VarObjectsToLoad"))
        End Using
    End Sub

End Class
