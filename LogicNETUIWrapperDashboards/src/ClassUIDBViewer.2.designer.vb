Partial Class ClassUIDBViewer
    Inherits Reports.Viewer.ClassUIRepForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.PanelMainConfig = New Logic.NET.Win.Base.ClassLogicContainerWrapper()
		Me.tblBottom = New Logic.NET.Win.Base.ClassLogicContainerWrapper()
		Me.tblPanelSelections = New Logic.NET.Win.Base.ClassLogicContainerWrapper()
		Me.pnlBrowser = New Logic.NET.Win.Base.ClassLogicContainerWrapper()
		Me.tblLeft = New Logic.NET.Win.Base.ClassLogicContainerWrapper()
		Me.lblSep2 = New Logic.NET.Win.Base.ClassLogicLabelWrapper(Me)
		Me.lblSep1 = New Logic.NET.Win.Base.ClassLogicLabelWrapper(Me)
		Me.pnlBase = New Logic.NET.Win.Base.ClassLogicContainerWrapper()
		Me.tbPanelStatus = New Logic.NET.Win.Base.ClassLogicContainerWrapper()
		Me.btnPivot = New Logic.NET.Win.Base.ClassLogicButtonWrapper()
		Me.btnFilters = New Logic.NET.Win.Base.ClassLogicButtonWrapper()
		Me.btnSettings = New Logic.NET.Win.Base.ClassLogicButtonWrapper(Me)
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
		Me.tblPanelSelections.Visible = False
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

End Class
