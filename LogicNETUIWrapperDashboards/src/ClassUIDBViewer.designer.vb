Imports Logic.NET.ReportGrid
Imports Logic.NET.UI.Wrapper.Reports
Imports Logic.NET.Win.Base
Imports Logic.NET.Global
Imports Logic.NET.LogicCommDll

Partial Class ClassUIDBViewer
    Inherits UI.Wrapper.Reports.Viewer.ClassUIRepForm

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.PanelMainConfig = New ClassLogicContainerWrapper()
        Me.tblBottom = New ClassLogicContainerWrapper()
        Me.tblPanelSelections = New ClassLogicContainerWrapper()
        Me.pnlBrowser = New ClassLogicContainerWrapper()
        Me.tblLeft = New ClassLogicContainerWrapper()
        Me.lblSep2 = New ClassLogicLabelWrapper(Me)
        Me.lblSep1 = New ClassLogicLabelWrapper(Me)
        Me.pnlBase = New ClassLogicContainerWrapper()
        Me.tbPanelStatus = New ClassLogicContainerWrapper()
        Me.btnPivot = New ClassLogicButtonWrapper()
        Me.btnFilters = New ClassLogicButtonWrapper()
        Me.btnSettings = New ClassLogicButtonWrapper(Me)
        Me.PanelMainConfig.SuspendLayout()
        Me.tblBottom.SuspendLayout()
        Me.tblPanelSelections.SuspendLayout()
        Me.tblLeft.SuspendLayout()
        Me.pnlBase.SuspendLayout()
        Me.tbPanelStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSettings
        '
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Text = "DB Settings"
        '
        'btnPivot
        '
        Me.btnPivot.Name = "btnPivot"
        Me.btnPivot.Text = "Pivot"
        '
        'btnFilters
        '
        Me.btnFilters.Name = "btnFilters"
        Me.btnFilters.Text = "Filters"
        '
        'PanelMainConfig
        '
        Me.PanelMainConfig.Name = "PanelMainConfig"
        '
        'tblBottom
        '
        Me.tblBottom.Name = "tblBottom"
        '
        'tblPanelSelections
        '
        Me.tblPanelSelections.Name = "tblPanelSelections"
        Me.tblPanelSelections.Visible = True
        '
        'pnlBrowser
        '
        Me.pnlBrowser.Name = "pnlBrowser"
        '
        'tblLeft
        '
        Me.tblLeft.Name = "tblLeft"
        '
        'lblSep2
        '
        Me.lblSep2.Name = "lblSep2"
        '
        'lblSep1
        '
        Me.lblSep1.Name = "lblSep1"
        '
        'pnlBase
        '
        Me.pnlBase.Name = "pnlBase"
        '
        'tbPanelStatus
        '
        Me.tbPanelStatus.Name = "tbPanelStatus"
        '
        'ClassUIDBViewer
        '
        Me.Name = "ClassUIDBViewer"
        Me.Text = "Logic Dashboard"
    End Sub

    Public WithEvents tblPanelSelections As ClassLogicContainerWrapper
    Private WithEvents PanelMainConfig As ClassLogicContainerWrapper
    Private WithEvents pnlBase As ClassLogicContainerWrapper
    Public WithEvents tbPanelStatus As ClassLogicContainerWrapper
    Public WithEvents tblBottom As ClassLogicContainerWrapper
    Public WithEvents pnlBrowser As ClassLogicContainerWrapper
    Public WithEvents lblSep1 As ClassLogicLabelWrapper
    Public WithEvents tblLeft As ClassLogicContainerWrapper
    Public WithEvents lblSep2 As ClassLogicLabelWrapper
    Public WithEvents btnPivot As ClassLogicButtonWrapper
    Public WithEvents btnFilters As ClassLogicButtonWrapper
    Public WithEvents btnSettings As ClassLogicButtonWrapper

End Class
