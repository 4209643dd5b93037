' Windows form that shows dashboards, pivot tables and reports on top of a ClassUIDBViewer wrapper
' object, which holds the logic and state. The constructor links each designer control to the
' wrapper's matching control and keeps button and progress-bar visibility and enablement in step
' with the wrapper. User clicks are passed on as wrapper RaiseClick calls. Wrapper events come
' back here to load a Chromium browser or a dbViewer into pnlBrowser, rebuild user-defined toolbar
' entries, resize the selection list or show selections. The public properties read and write the
' wrapper directly and keep no state on the form.
Imports Logic.NET.[Shared]
Imports Logic.NET.Win.Base
Imports Logic.NET.UI.Wrapper.Dashboards
Imports Logic.NET.UI.Wrapper.Reports.Viewer
Imports CefSharp
Imports CefSharp.WinForms
Imports Logic.NET.UI.WinControls
Public Class FrmDBViewer
    Inherits LogicForm
#Region "Variables and Declarations"
    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses below take the wrapper's events; it must be
    ''' assigned before any UIWrapper binding in the constructor.
    ''' </summary>
    Private WithEvents ClsUIDBViewer As ClassUIDBViewer

    ''' <summary>
    ''' Created the first time EventChromeBrowser fires and reused after that.
    ''' </summary>
    Private WithEvents ChromeBrowser As ChromiumWebBrowser
    ''' <summary>
    ''' Created the first time EventLoadDashboard fires; it shares pnlBrowser with the Chromium
    ''' browser.
    ''' </summary>
    Private WithEvents VardbViewer As dbViewer


#End Region


#Region "New and dispose"

    ''' <summary>
    ''' Passing Nothing makes the main constructor build a new wrapper from the shared global base.
    ''' </summary>
    Sub New()
        Me.New(Nothing)

    End Sub

    Sub New(ByVal f As LogicFormWrapper)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        If f Is Nothing Then
            Me.ClsUIDBViewer = New ClassUIDBViewer(SharedMethods.ClsGlobalBaseShared)
        Else
            ' The given wrapper must really be a ClassUIDBViewer; any other LogicFormWrapper
            ' throws InvalidCastException here.
            Me.ClsUIDBViewer = CType(f, ClassUIDBViewer)
        End If
        Me.FormWrapper = ClsUIDBViewer

        ' Binds each designer control to its counterpart on the wrapper, so these lines need
        ' ClsUIDBViewer to be set already.
        Me.ComboConfiguration.UIWrapper = ClsUIDBViewer.ComboConfiguration
        Me.TxtDateTo.UIWrapper = ClsUIDBViewer.TxtDateTo
        Me.TxtDateFrom.UIWrapper = ClsUIDBViewer.TxtDateFrom
        Me.LstSelections.UIWrapper = ClsUIDBViewer.LstSelections
        Me.LstFinYear.UIWrapper = ClsUIDBViewer.LstFinYear
        Me.tblPanelBase.UIWrapper = ClsUIDBViewer.tblPanelBase
        Me.LblConfiguration.UIWrapper = ClsUIDBViewer.LblConfiguration
        Me.lblFrom.UIWrapper = ClsUIDBViewer.lblFrom
        Me.lblTo.UIWrapper = ClsUIDBViewer.lblTo
        Me.tblPanelSelections.UIWrapper = ClsUIDBViewer.tblPanelSelections
        Me.tbPanelStatus.UIWrapper = ClsUIDBViewer.tbPanelStatus
        Me.lblStatusMain.UIWrapper = ClsUIDBViewer.lblStatusMain
        Me.tblBottom.UIWrapper = ClsUIDBViewer.tblBottom
        Me.pnlBrowser.UIWrapper = ClsUIDBViewer.pnlBrowser
        Me.lblSep1.UIWrapper = ClsUIDBViewer.lblSep1
        Me.tblLeft.UIWrapper = ClsUIDBViewer.tblLeft
        Me.lblSep2.UIWrapper = ClsUIDBViewer.lblSep2

        Me.pb1.UIWrapper = ClsUIDBViewer.pb1
        Me.pb1.Style = ProgressBarStyle.Continuous


        ' These handlers fire when the form's own control changes and copy the wrapper's value
        ' back, so the wrapper's state always wins.
        AddHandler BtnCancel.VisibleChanged, AddressOf _BtnCancelVisibleChanged
        AddHandler BtnCreate.VisibleChanged, AddressOf _BtnCreateVisibleChanged
        AddHandler BtnCancel.EnabledChanged, AddressOf _BtnCancelEnabledChanged
        AddHandler BtnCreate.EnabledChanged, AddressOf _BtnCreateEnabledChanged

        AddHandler pb1.VisibleChanged, AddressOf _pb1VisibleChanged
        AddHandler pb1.EnabledChanged, AddressOf _pb1EnabledChanged

        ' Starting state: Cancel is disabled while Create and Close can be used.
        Me.BtnCancel.Enabled = False
        Me.BtnCreate.Enabled = True
        BtnClose.Enabled = True

        Me.ClsUIDBViewer.WindowState = LogicFormWindowState.Maximized

    End Sub

    Private Sub _BtnCancelVisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.BtnCancel.Visible = Me.ClsUIDBViewer.BtnCancel.Visible
    End Sub

    Private Sub _BtnCreateVisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        BtnCreate.Visible = ClsUIDBViewer.BtnCreate.Visible
    End Sub

    Private Sub _BtnCancelEnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        BtnCancel.Enabled = ClsUIDBViewer.BtnCancel.Enabled
    End Sub

    Private Sub _BtnCreateEnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        BtnCreate.Enabled = ClsUIDBViewer.BtnCreate.Enabled
    End Sub

    Private Sub _pb1VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        pb1.Visible = ClsUIDBViewer.pb1.Visible
    End Sub

    Private Sub _pb1EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        pb1.Enabled = ClsUIDBViewer.pb1.Enabled
    End Sub

    Private Sub ClsUIDBViewer_EventChromeBrowser(paraPath As String) Handles ClsUIDBViewer.EventChromeBrowser
        If ChromeBrowser Is Nothing Then
            ChromeBrowser = New ChromiumWebBrowser("file://" & Replace(paraPath, "\", "/"))
            pnlBrowser.Controls.Add(ChromeBrowser)
        Else
            ' After the first time, the same browser instance loads the new path instead of adding
            ' another control.
            ChromeBrowser.Load("file://" & Replace(paraPath, "\", "/"))
        End If

        ' Runs after the page load has been started, on both the new and the reused branch.
        ClsUIDBViewer.StartProcess(paraPath)
    End Sub

    Private Sub ClsUIDBViewer_EventLoadDashboard(paraPath As String) Handles ClsUIDBViewer.EventLoadDashboard
        If VardbViewer Is Nothing Then
            ' Built once and docked to fill the panel; later calls only load another dashboard
            ' into it.
            VardbViewer = New dbViewer()
            pnlBrowser.Controls.Add(VardbViewer)
            VardbViewer.Dock = DockStyle.Fill
        End If
        VardbViewer.LoadDashboard(paraPath)
    End Sub

    Private Sub ClsUIDBViewer_EventUpdateToolBar(paraButtons As String()) Handles ClsUIDBViewer.EventUpdateToolBar
        Dim tmpInbutton As String()
        Dim i As Integer
        Dim tmpButID As String

        ' Removes every item tagged "userdef" from the previous call; the loop runs backwards
        ' because each Remove shifts the later indices.
        For i = ToolStripMain.Items.Count - 1 To 0 Step -1
            Dim mtToolStrip = ToolStripMain.Items(i)
            If Not mtToolStrip.Tag Is Nothing Then
                If Trim(CType(mtToolStrip.Tag, String)) = "userdef" Then
                    ToolStripMain.Items.Remove(mtToolStrip)
                End If
            End If
        Next i

        ' An empty or one-element array adds nothing; otherwise only indices 0 to UBound-1 are
        ' read, so the last element is not used.
        If UBound(paraButtons) <= 0 Then Exit Sub
        For i = 0 To UBound(paraButtons) - 1
            If Len(Trim(paraButtons(i))) = 0 Then Continue For
            tmpInbutton = Split(paraButtons(i), "|")
            ' Four fields "dropId|dropText|itemName|itemText" add a child button under a
            ' drop-down, for example "rep|Reports|r1|Sales" puts a Sales entry under Reports.
            If UBound(tmpInbutton) = 3 Then
                tmpButID = tmpInbutton(0)
                Dim mtDropDown As ToolStripDropDownButton
                If ToolStripMain.Items.ContainsKey(tmpButID) = True Then
                    ' An existing item with this key must be a ToolStripDropDownButton or the cast
                    ' fails; this is how later entries with the same id join one drop-down.
                    mtDropDown = CType(ToolStripMain.Items(tmpButID), ToolStripDropDownButton)
                Else
                    mtDropDown = New ToolStripDropDownButton
                    mtDropDown.Name = tmpButID
                    mtDropDown.Tag = "userdef"
                    mtDropDown.Text = tmpInbutton(1)
                    ToolStripMain.Items.Add(mtDropDown)
                End If

                Dim mtMenu As New ToolStripButton
                mtMenu.Name = tmpInbutton(2)
                mtMenu.Text = tmpInbutton(3)
                mtMenu.Tag = "userdef"
                mtDropDown.DropDownItems.Add(mtMenu)
                ' Removing the handler before adding it keeps the button subscribed only once.
                RemoveHandler mtMenu.Click, AddressOf CustomToolBarButtonClick
                AddHandler mtMenu.Click, AddressOf CustomToolBarButtonClick

            ElseIf UBound(tmpInbutton) = 1 Then
                tmpButID = tmpInbutton(0)
                If ToolStripMain.Items.ContainsKey(tmpButID) = False Then
                    Dim mtMenu As New ToolStripButton
                    mtMenu.Name = tmpInbutton(0)
                    mtMenu.Text = tmpInbutton(1)
                    mtMenu.Tag = "userdef"
                    ToolStripMain.Items.Add(mtMenu)
                    RemoveHandler mtMenu.Click, AddressOf CustomToolBarButtonClick
                    AddHandler mtMenu.Click, AddressOf CustomToolBarButtonClick
                End If
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Sends the clicked button's Name to the wrapper; sender is typed Object, so .Name is resolved
    ''' late-bound.
    ''' </summary>
    Private Sub CustomToolBarButtonClick(ByVal sender As Object, ParaE As EventArgs)
        If TypeOf sender Is ToolStripButton Or TypeOf sender Is ToolStripDropDownButton Then
            Me.ClsUIDBViewer.CustomToolBarButtonClick(sender.Name)
        End If
    End Sub

    Private Sub BtnCreate_Click(sender As Object, e As EventArgs) Handles BtnCreate.Click
        ' Hides the filter panel, lets the wrapper's Create click run, then builds the advanced
        ' dashboard.
        tblPanelSelections.Visible = False
        Me.ClsUIDBViewer.BtnCreate.RaiseClick(New LogicClickEventArgs)
        ClsUIDBViewer.DashboardAdv()
    End Sub

    Private Sub btnPivot_Click(sender As Object, e As EventArgs) Handles btnPivot.Click
        tblPanelSelections.Visible = False
        ' Uses the wrapper's Create click like BtnCreate, then builds a pivot table instead of a
        ' dashboard.
        Me.ClsUIDBViewer.BtnCreate.RaiseClick(New LogicClickEventArgs)
        ClsUIDBViewer.PivotTable()
    End Sub

    Private Sub btnFilters_Click(sender As Object, e As EventArgs) Handles btnFilters.Click
        tblPanelSelections.Visible = Not tblPanelSelections.Visible
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Me.ClsUIDBViewer.BtnCancel.RaiseClick(New LogicClickEventArgs)
    End Sub

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Me.ClsUIDBViewer.BtnClose.RaiseClick(New LogicClickEventArgs)
    End Sub


    Private Sub ClsUIDBViewer_RefreshUI() Handles ClsUIDBViewer.RefreshUI
        ' The wrapper refreshes first, so its LstSelections size is current before it is copied
        ' below.
        ClsUIDBViewer.RefreshViewerUI()

        If Me.WindowState = FormWindowState.Normal Then
            ' In Normal window state this height is then replaced by a fixed one: 100 when the
            ' financial-year list is visible, otherwise 190.
            LstSelections.Size = New Size(ClsUIDBViewer.LstSelections.Size.Width, ClsUIDBViewer.LstSelections.Size.Height + 20)

            If LstFinYear.Visible = True Then
                LstSelections.Size = New Size(ClsUIDBViewer.LstSelections.Size.Width, 100)
            Else
                LstSelections.Size = New Size(ClsUIDBViewer.LstSelections.Size.Width, 190)
            End If
        Else
            ' When not Normal the height is the wrapper's plus 20, for example 150 becomes 170.
            LstSelections.Size = New Size(ClsUIDBViewer.LstSelections.Size.Width, ClsUIDBViewer.LstSelections.Size.Height + 20)
        End If

        ' Resets each item's back colour to the list's own, which removes any per-item highlight.
        If LstSelections.Items.Count > 0 Then
            For z As Integer = 0 To LstSelections.Items.Count - 1
                LstSelections.Items(z).BackColor = LstSelections.BackColor
            Next
        End If
    End Sub

    Private Sub ClsUIDBViewer_ShowDashboard() Handles ClsUIDBViewer.ShowDashboard
        ClsUIDBViewer.ShowViewerDashBoard(False)
    End Sub

    Private Sub ClsUIDBViewer_ViewReportEventHandler() Handles ClsUIDBViewer.ViewReportEventHandler
        ClsUIDBViewer.ViewUIReport()
    End Sub

    Private Sub ClsUIDBViewer_ShowSelection(ByVal ParaWhichSelection As ReportGrid.ClassCommonRep.RepSelections, ByRef ClsSelect As ReportGrid.ClassSelections) Handles ClsUIDBViewer.ShowSelection
        ' ClsSelect is ByRef, so the selection string worked out by the wrapper goes back to the
        ' code that raised the event.
        ClsSelect.SelectionString = ClsUIDBViewer.ShowUISelection(ParaWhichSelection, ClsSelect)

    End Sub

    Private Sub btnSettings_Click(sender As Object, e As EventArgs) Handles btnSettings.Click
        Me.ClsUIDBViewer.btnSettings.RaiseClick(New LogicClickEventArgs)
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' All the properties below forward to the wrapper, so values set before or after the form is
    ''' shown apply to the same wrapper state.
    ''' </summary>
    Public ReadOnly Property GetCurrentConfigName As String
        Get
            Return ClsUIDBViewer.PropGetCurrentConfigName
        End Get
    End Property

    ''' <summary>
    ''' The report object the wrapper works with, read and written directly on the wrapper.
    ''' </summary>
    Public Property PropClass As ReportGrid.ILogicReport
        Get
            Return Me.ClsUIDBViewer.PropClass
        End Get
        Set(value As ReportGrid.ILogicReport)
            Me.ClsUIDBViewer.PropClass = value
        End Set
    End Property

    Public Property PropRptCode As Integer
        Get
            Return Me.ClsUIDBViewer.PropRptCode
        End Get
        Set(value As Integer)
            Me.ClsUIDBViewer.PropRptCode = value
        End Set
    End Property

    ''' <summary>
    ''' Passed straight to the wrapper's zoom-down setting.
    ''' </summary>
    Public Property PropZoomDown As Boolean
        Get
            Return Me.ClsUIDBViewer.PropZoomDown
        End Get
        Set(value As Boolean)
            Me.ClsUIDBViewer.PropZoomDown = value
        End Set
    End Property

    ''' <summary>
    ''' Preset selection text, stored and returned by the wrapper.
    ''' </summary>
    Public Property PropPreDefinedSelections() As String
        Get
            Return Me.ClsUIDBViewer.PropPreDefinedSelections

        End Get
        Set(ByVal Value As String)
            Me.ClsUIDBViewer.PropPreDefinedSelections = Value
        End Set
    End Property

    Public Property PropGridExtraOptionsRow As Integer
        Get
            Return Me.ClsUIDBViewer.PropGridExtraOptionsRow
        End Get
        Set(value As Integer)
            Me.ClsUIDBViewer.PropGridExtraOptionsRow = value
        End Set
    End Property

    ''' <summary>
    ''' Whether the wrapper loads on startup; the form only forwards the value.
    ''' </summary>
    Public Property PropLoadOnStartup As Boolean
        Get
            Return Me.ClsUIDBViewer.PropLoadOnStartup
        End Get
        Set(ByVal Value As Boolean)
            Me.ClsUIDBViewer.PropLoadOnStartup = Value
        End Set
    End Property

    ''' <summary>
    ''' Path of the HTML file, kept on the wrapper.
    ''' </summary>
    Public Property PropHtmlFilePath As String
        Get
            Return Me.ClsUIDBViewer.PropHtmlFilePath
        End Get
        Set(ByVal Value As String)
            Me.ClsUIDBViewer.PropHtmlFilePath = Value
        End Set
    End Property


#End Region

End Class
