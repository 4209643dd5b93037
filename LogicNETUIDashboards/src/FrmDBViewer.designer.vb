Imports Logic.NET.UI.Controls
Imports Logic.NET.UI.WinControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDBViewer
    Inherits Logic.NET.UI.WinControls.LogicForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDBViewer))
        Me.ToolStripMain = New System.Windows.Forms.ToolStrip()
        Me.BtnCreate = New System.Windows.Forms.ToolStripButton()
        Me.btnPivot = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnFilters = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.BtnCancel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.BtnClose = New System.Windows.Forms.ToolStripButton()
        Me.btnSettings = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.LstFinYear = New Logic.NET.UI.Controls.ucLogicListView(Me.components)
        Me.ColFinYear = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LstSelections = New Logic.NET.UI.Controls.ucLogicListView(Me.components)
        Me.ColumnSelection = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TxtDateTo = New Logic.NET.UI.Controls.ucLogicDateTextBox()
        Me.TxtDateFrom = New Logic.NET.UI.Controls.ucLogicDateTextBox()
        Me.ComboConfiguration = New Logic.NET.UI.Controls.ucLogicCombo(Me.components)
        Me.tblPanelBase = New Logic.NET.UI.WinControls.ucLogicTableLayoutPanel(Me.components)
        Me.PanelMainConfig = New Logic.NET.UI.WinControls.ucLogicPanel(Me.components)
        Me.tblBottom = New Logic.NET.UI.WinControls.ucLogicTableLayoutPanel(Me.components)
        Me.tblPanelSelections = New Logic.NET.UI.WinControls.ucLogicTableLayoutPanel(Me.components)
        Me.lblTo = New Logic.NET.UI.WinControls.ucLogicLabelSimple()
        Me.lblFrom = New Logic.NET.UI.WinControls.ucLogicLabelSimple()
        Me.pnlBrowser = New Logic.NET.UI.WinControls.ucLogicPanel(Me.components)
        Me.tblLeft = New Logic.NET.UI.WinControls.ucLogicTableLayoutPanel(Me.components)
        Me.lblSep2 = New Logic.NET.UI.WinControls.ucLogicLabelSimple()
        Me.lblSep1 = New Logic.NET.UI.WinControls.ucLogicLabelSimple()
        Me.LblConfiguration = New Logic.NET.UI.WinControls.ucLogicLabelSimple()
        Me.pnlBase = New Logic.NET.UI.WinControls.ucLogicPanel(Me.components)
        Me.MnuShowSel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tbPanelStatus = New Logic.NET.UI.WinControls.ucLogicTableLayoutPanel(Me.components)
        Me.pb1 = New Logic.NET.UI.WinControls.ucLogicProgressBar()
        Me.lblStatusMain = New Logic.NET.UI.WinControls.ucLogicLabelSimple()
        Me.ToolStripMain.SuspendLayout()
        Me.tblPanelBase.SuspendLayout()
        Me.PanelMainConfig.SuspendLayout()
        Me.tblBottom.SuspendLayout()
        Me.tblPanelSelections.SuspendLayout()
        Me.tblLeft.SuspendLayout()
        Me.pnlBase.SuspendLayout()
        Me.tbPanelStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripMain
        '
        Me.ToolStripMain.BackColor = System.Drawing.Color.White
        Me.ToolStripMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMain.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnCreate, Me.btnPivot, Me.ToolStripSeparator1, Me.btnFilters, Me.ToolStripSeparator4, Me.BtnCancel, Me.ToolStripSeparator3, Me.BtnClose, Me.btnSettings, Me.ToolStripSeparator2, Me.ToolStripButton1})
        Me.ToolStripMain.Location = New System.Drawing.Point(2, 2)
        Me.ToolStripMain.Margin = New System.Windows.Forms.Padding(2)
        Me.ToolStripMain.Name = "ToolStripMain"
        Me.ToolStripMain.Size = New System.Drawing.Size(1158, 38)
        Me.ToolStripMain.TabIndex = 0
        Me.ToolStripMain.Text = "ToolStrip1"
        '
        'BtnCreate
        '
        Me.BtnCreate.Image = My.Resources.Resources.CreateRep
        Me.BtnCreate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnCreate.Name = "BtnCreate"
        Me.BtnCreate.Size = New System.Drawing.Size(100, 35)
        Me.BtnCreate.Text = "Dashboard"
        Me.BtnCreate.ToolTipText = "Create   "
        '
        'btnPivot
        '
        Me.btnPivot.Image = CType(resources.GetObject("btnPivot.Image"), System.Drawing.Image)
        Me.btnPivot.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPivot.Name = "btnPivot"
        Me.btnPivot.Size = New System.Drawing.Size(70, 35)
        Me.btnPivot.Text = "Pivot"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 38)
        '
        'btnFilters
        '
        Me.btnFilters.Image = My.Resources.Resources.search_321
        Me.btnFilters.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFilters.Name = "btnFilters"
        Me.btnFilters.Size = New System.Drawing.Size(74, 35)
        Me.btnFilters.Text = "Filters"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 38)
        '
        'BtnCancel
        '
        Me.BtnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCancel.Image = My.Resources.Resources.cancel_24
        Me.BtnCancel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(82, 35)
        Me.BtnCancel.Text = "Cancel   "
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 38)
        '
        'BtnClose
        '
        Me.BtnClose.Image = My.Resources.Resources.close5_30
        Me.BtnClose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(85, 35)
        Me.BtnClose.Text = "Close     "
        Me.BtnClose.ToolTipText = "Close     "
        '
        'btnSettings
        '
        Me.btnSettings.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnSettings.Image = My.Resources.Resources.ConFiguration
        Me.btnSettings.ImageTransparentColor = System.Drawing.Color.White
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Padding = New System.Windows.Forms.Padding(2)
        Me.btnSettings.Size = New System.Drawing.Size(149, 35)
        Me.btnSettings.Text = "Dashboard Settings"
        Me.btnSettings.ToolTipText = "Define Dashboard Settings"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 38)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(36, 35)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.Visible = False
        '
        'LstFinYear
        '
        Me.LstFinYear.AllowSorting = False
        Me.LstFinYear.BackColor = System.Drawing.Color.White
        Me.LstFinYear.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LstFinYear.CheckBoxes = True
        Me.LstFinYear.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColFinYear})
        Me.tblPanelSelections.SetColumnSpan(Me.LstFinYear, 2)
        Me.LstFinYear.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.LstFinYear.Location = New System.Drawing.Point(1, 47)
        Me.LstFinYear.Margin = New System.Windows.Forms.Padding(1)
        Me.LstFinYear.Name = "LstFinYear"
        Me.LstFinYear.PropUseLanguage = False
        Me.LstFinYear.Size = New System.Drawing.Size(228, 38)
        Me.LstFinYear.TabIndex = 5
        Me.LstFinYear.UseCompatibleStateImageBehavior = False
        Me.LstFinYear.View = System.Windows.Forms.View.Details
        '
        'ColFinYear
        '
        Me.ColFinYear.Text = "Fin Years"
        Me.ColFinYear.Width = 165
        '
        'LstSelections
        '
        Me.LstSelections.AllowSorting = False
        Me.LstSelections.BackColor = System.Drawing.Color.White
        Me.LstSelections.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LstSelections.CheckBoxes = True
        Me.LstSelections.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnSelection})
        Me.tblPanelSelections.SetColumnSpan(Me.LstSelections, 2)
        Me.LstSelections.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstSelections.LabelWrap = False
        Me.LstSelections.Location = New System.Drawing.Point(0, 89)
        Me.LstSelections.Margin = New System.Windows.Forms.Padding(0, 3, 1, 3)
        Me.LstSelections.MultiSelect = False
        Me.LstSelections.Name = "LstSelections"
        Me.LstSelections.PropUseLanguage = False
        Me.LstSelections.Size = New System.Drawing.Size(229, 24)
        Me.LstSelections.TabIndex = 0
        Me.LstSelections.UseCompatibleStateImageBehavior = False
        Me.LstSelections.View = System.Windows.Forms.View.Details
        '
        'ColumnSelection
        '
        Me.ColumnSelection.Width = 165
        '
        'TxtDateTo
        '
        Me.TxtDateTo.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.TxtDateTo.DateCaption = Nothing
        Me.TxtDateTo.DateEntryRequired = False
        Me.TxtDateTo.DateFormat = Logic.NET.UI.Controls.ucLogicDateTextBox.DateFormatEnum.DDMMYY420
        Me.TxtDateTo.DateRangeFrom = Nothing
        Me.TxtDateTo.DateRangeTo = Nothing
        Me.TxtDateTo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtDateTo.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDateTo.Location = New System.Drawing.Point(80, 23)
        Me.TxtDateTo.Margin = New System.Windows.Forms.Padding(0)
        Me.TxtDateTo.MaxLength = 32767
        Me.TxtDateTo.Name = "TxtDateTo"
        Me.TxtDateTo.OverWrite = False
        Me.TxtDateTo.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtDateTo.PromptInvalidDate = False
        Me.TxtDateTo.ReadOnly = False
        Me.TxtDateTo.ReturnMMYYDateAs = Logic.NET.UI.Controls.ucLogicDateTextBox.ReturnMMYYDateAsEnum.ReturnMMYYDateAsYYYYMM6
        Me.TxtDateTo.SelectedText = ""
        Me.TxtDateTo.SelectionLength = 0
        Me.TxtDateTo.SelectionStart = "0"
        Me.TxtDateTo.ShowDateCaption = False
        Me.TxtDateTo.ShowDropDownCalendar = True
        Me.TxtDateTo.Size = New System.Drawing.Size(150, 23)
        Me.TxtDateTo.SizePercentDateCaption = 0.0!
        Me.TxtDateTo.SizePercentDateTextBox = 0.0!
        Me.TxtDateTo.TabIndex = 3
        Me.TxtDateTo.TabStopDropDownCalendar = False
        Me.TxtDateTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.TxtDateTo.TrapEnterKey = False
        '
        'TxtDateFrom
        '
        Me.TxtDateFrom.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.TxtDateFrom.DateCaption = Nothing
        Me.TxtDateFrom.DateEntryRequired = False
        Me.TxtDateFrom.DateFormat = Logic.NET.UI.Controls.ucLogicDateTextBox.DateFormatEnum.DDMMYY420
        Me.TxtDateFrom.DateRangeFrom = Nothing
        Me.TxtDateFrom.DateRangeTo = Nothing
        Me.TxtDateFrom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtDateFrom.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDateFrom.Location = New System.Drawing.Point(80, 0)
        Me.TxtDateFrom.Margin = New System.Windows.Forms.Padding(0)
        Me.TxtDateFrom.MaxLength = 32767
        Me.TxtDateFrom.Name = "TxtDateFrom"
        Me.TxtDateFrom.OverWrite = False
        Me.TxtDateFrom.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtDateFrom.PromptInvalidDate = False
        Me.TxtDateFrom.ReadOnly = False
        Me.TxtDateFrom.ReturnMMYYDateAs = Logic.NET.UI.Controls.ucLogicDateTextBox.ReturnMMYYDateAsEnum.ReturnMMYYDateAsYYYYMM6
        Me.TxtDateFrom.SelectedText = ""
        Me.TxtDateFrom.SelectionLength = 0
        Me.TxtDateFrom.SelectionStart = "0"
        Me.TxtDateFrom.ShowDateCaption = False
        Me.TxtDateFrom.ShowDropDownCalendar = True
        Me.TxtDateFrom.Size = New System.Drawing.Size(150, 23)
        Me.TxtDateFrom.SizePercentDateCaption = 0.0!
        Me.TxtDateFrom.SizePercentDateTextBox = 0.0!
        Me.TxtDateFrom.TabIndex = 1
        Me.TxtDateFrom.TabStopDropDownCalendar = False
        Me.TxtDateFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.TxtDateFrom.TrapEnterKey = True
        '
        'ComboConfiguration
        '
        Me.ComboConfiguration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboConfiguration.FormattingEnabled = True
        Me.ComboConfiguration.ListIndex = -1
        Me.ComboConfiguration.Location = New System.Drawing.Point(0, 0)
        Me.ComboConfiguration.Margin = New System.Windows.Forms.Padding(1)
        Me.ComboConfiguration.Name = "ComboConfiguration"
        Me.ComboConfiguration.Size = New System.Drawing.Size(439, 21)
        Me.ComboConfiguration.TabIndex = 1
        '
        'tblPanelBase
        '
        Me.tblPanelBase.BackColor = System.Drawing.Color.Transparent
        Me.tblPanelBase.ColumnCount = 1
        Me.tblPanelBase.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblPanelBase.Controls.Add(Me.ToolStripMain, 0, 0)
        Me.tblPanelBase.Controls.Add(Me.PanelMainConfig, 0, 2)
        Me.tblPanelBase.Controls.Add(Me.lblSep1, 0, 1)
        Me.tblPanelBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblPanelBase.Location = New System.Drawing.Point(0, 0)
        Me.tblPanelBase.Margin = New System.Windows.Forms.Padding(0)
        Me.tblPanelBase.Name = "tblPanelBase"
        Me.tblPanelBase.RowCount = 4
        Me.tblPanelBase.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.tblPanelBase.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 3.0!))
        Me.tblPanelBase.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblPanelBase.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tblPanelBase.Size = New System.Drawing.Size(1162, 615)
        Me.tblPanelBase.TabIndex = 12
        '
        'PanelMainConfig
        '
        Me.PanelMainConfig.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PanelMainConfig.Controls.Add(Me.tblBottom)
        Me.PanelMainConfig.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMainConfig.Location = New System.Drawing.Point(0, 45)
        Me.PanelMainConfig.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelMainConfig.Name = "PanelMainConfig"
        Me.PanelMainConfig.Size = New System.Drawing.Size(1162, 546)
        Me.PanelMainConfig.TabIndex = 12
        '
        'tblBottom
        '
        Me.tblBottom.BackColor = System.Drawing.Color.White
        Me.tblBottom.ColumnCount = 3
        Me.tblBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 3.0!))
        Me.tblBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblBottom.Controls.Add(Me.tblPanelSelections, 0, 0)
        Me.tblBottom.Controls.Add(Me.pnlBrowser, 2, 0)
        Me.tblBottom.Controls.Add(Me.tblLeft, 1, 0)
        Me.tblBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblBottom.Location = New System.Drawing.Point(0, 0)
        Me.tblBottom.Name = "tblBottom"
        Me.tblBottom.RowCount = 1
        Me.tblBottom.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblBottom.Size = New System.Drawing.Size(1162, 546)
        Me.tblBottom.TabIndex = 1
        '
        'tblPanelSelections
        '
        Me.tblPanelSelections.ColumnCount = 2
        Me.tblPanelSelections.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.21739!))
        Me.tblPanelSelections.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 64.78261!))
        Me.tblPanelSelections.Controls.Add(Me.TxtDateTo, 1, 1)
        Me.tblPanelSelections.Controls.Add(Me.lblTo, 0, 1)
        Me.tblPanelSelections.Controls.Add(Me.TxtDateFrom, 1, 0)
        Me.tblPanelSelections.Controls.Add(Me.lblFrom, 0, 0)
        Me.tblPanelSelections.Controls.Add(Me.LstFinYear, 1, 2)
        Me.tblPanelSelections.Controls.Add(Me.LstSelections, 1, 3)
        Me.tblPanelSelections.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblPanelSelections.Location = New System.Drawing.Point(0, 0)
        Me.tblPanelSelections.Margin = New System.Windows.Forms.Padding(0)
        Me.tblPanelSelections.Name = "tblPanelSelections"
        Me.tblPanelSelections.RowCount = 4
        Me.tblPanelSelections.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.tblPanelSelections.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.tblPanelSelections.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanelSelections.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanelSelections.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblPanelSelections.Size = New System.Drawing.Size(230, 546)
        Me.tblPanelSelections.TabIndex = 19
        Me.tblPanelSelections.Visible = False
        '
        'lblTo
        '
        Me.lblTo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTo.Location = New System.Drawing.Point(0, 23)
        Me.lblTo.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(80, 23)
        Me.lblTo.TabIndex = 2
        Me.lblTo.Text = "Date To"
        Me.lblTo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFrom
        '
        Me.lblFrom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFrom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFrom.Location = New System.Drawing.Point(0, 0)
        Me.lblFrom.Margin = New System.Windows.Forms.Padding(0)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(80, 23)
        Me.lblFrom.TabIndex = 0
        Me.lblFrom.Text = "Date From"
        Me.lblFrom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlBrowser
        '
        Me.pnlBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBrowser.Location = New System.Drawing.Point(236, 3)
        Me.pnlBrowser.Name = "pnlBrowser"
        Me.pnlBrowser.Size = New System.Drawing.Size(923, 540)
        Me.pnlBrowser.TabIndex = 20
        '
        'tblLeft
        '
        Me.tblLeft.BackColor = System.Drawing.Color.Transparent
        Me.tblLeft.ColumnCount = 1
        Me.tblLeft.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 3.0!))
        Me.tblLeft.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLeft.Controls.Add(Me.lblSep2, 0, 0)
        Me.tblLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLeft.Location = New System.Drawing.Point(230, 0)
        Me.tblLeft.Margin = New System.Windows.Forms.Padding(0)
        Me.tblLeft.Name = "tblLeft"
        Me.tblLeft.RowCount = 2
        Me.tblLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tblLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLeft.Size = New System.Drawing.Size(3, 546)
        Me.tblLeft.TabIndex = 21
        '
        'lblSep2
        '
        Me.lblSep2.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.lblSep2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSep2.Location = New System.Drawing.Point(0, 0)
        Me.lblSep2.Margin = New System.Windows.Forms.Padding(0)
        Me.lblSep2.Name = "lblSep2"
        Me.tblLeft.SetRowSpan(Me.lblSep2, 2)
        Me.lblSep2.Size = New System.Drawing.Size(3, 546)
        Me.lblSep2.TabIndex = 1
        '
        'lblSep1
        '
        Me.lblSep1.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.lblSep1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSep1.Location = New System.Drawing.Point(0, 42)
        Me.lblSep1.Margin = New System.Windows.Forms.Padding(0)
        Me.lblSep1.Name = "lblSep1"
        Me.lblSep1.Size = New System.Drawing.Size(1162, 3)
        Me.lblSep1.TabIndex = 13
        '
        'LblConfiguration
        '
        Me.LblConfiguration.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblConfiguration.Location = New System.Drawing.Point(2, 0)
        Me.LblConfiguration.Margin = New System.Windows.Forms.Padding(1, 1, 0, 1)
        Me.LblConfiguration.Name = "LblConfiguration"
        Me.LblConfiguration.Size = New System.Drawing.Size(86, 22)
        Me.LblConfiguration.TabIndex = 0
        Me.LblConfiguration.Text = "Configuration"
        Me.LblConfiguration.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlBase
        '
        Me.pnlBase.BackColor = System.Drawing.Color.White
        Me.pnlBase.Controls.Add(Me.tblPanelBase)
        Me.pnlBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBase.Location = New System.Drawing.Point(0, 0)
        Me.pnlBase.Name = "pnlBase"
        Me.pnlBase.Size = New System.Drawing.Size(1162, 615)
        Me.pnlBase.TabIndex = 14
        '
        'MnuShowSel
        '
        Me.MnuShowSel.Name = "ContextMenuStrip1"
        Me.MnuShowSel.Size = New System.Drawing.Size(61, 4)
        '
        'tbPanelStatus
        '
        Me.tbPanelStatus.ColumnCount = 2
        Me.tbPanelStatus.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 49.90476!))
        Me.tbPanelStatus.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.09524!))
        Me.tbPanelStatus.Controls.Add(Me.pb1, 0, 0)
        Me.tbPanelStatus.Controls.Add(Me.lblStatusMain, 1, 0)
        Me.tbPanelStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tbPanelStatus.Location = New System.Drawing.Point(0, 592)
        Me.tbPanelStatus.Margin = New System.Windows.Forms.Padding(0)
        Me.tbPanelStatus.Name = "tbPanelStatus"
        Me.tbPanelStatus.RowCount = 1
        Me.tbPanelStatus.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tbPanelStatus.Size = New System.Drawing.Size(1162, 23)
        Me.tbPanelStatus.TabIndex = 13
        '
        'pb1
        '
        Me.pb1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pb1.Location = New System.Drawing.Point(3, 3)
        Me.pb1.Name = "pb1"
        Me.pb1.Size = New System.Drawing.Size(573, 17)
        Me.pb1.TabIndex = 0
        '
        'lblStatusMain
        '
        Me.lblStatusMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStatusMain.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusMain.Location = New System.Drawing.Point(582, 0)
        Me.lblStatusMain.Name = "lblStatusMain"
        Me.lblStatusMain.Size = New System.Drawing.Size(577, 23)
        Me.lblStatusMain.TabIndex = 1
        Me.lblStatusMain.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FrmDBViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1162, 615)
        Me.Controls.Add(Me.tbPanelStatus)
        Me.Controls.Add(Me.pnlBase)
        Me.Controls.Add(Me.ComboConfiguration)
        Me.Controls.Add(Me.LblConfiguration)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmDBViewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Logic Dashboard"
        Me.ToolStripMain.ResumeLayout(False)
        Me.ToolStripMain.PerformLayout()
        Me.tblPanelBase.ResumeLayout(False)
        Me.tblPanelBase.PerformLayout()
        Me.PanelMainConfig.ResumeLayout(False)
        Me.tblBottom.ResumeLayout(False)
        Me.tblPanelSelections.ResumeLayout(False)
        Me.tblLeft.ResumeLayout(False)
        Me.pnlBase.ResumeLayout(False)
        Me.tbPanelStatus.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripMain As System.Windows.Forms.ToolStrip
    Friend WithEvents ComboConfiguration As ucLogicCombo
    Friend WithEvents BtnCreate As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BtnCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BtnClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents TxtDateTo As ucLogicDateTextBox
    Friend WithEvents TxtDateFrom As ucLogicDateTextBox
    Friend WithEvents LstSelections As ucLogicListView
    Friend WithEvents LstFinYear As ucLogicListView
    Friend WithEvents ColumnSelection As System.Windows.Forms.ColumnHeader
    Friend WithEvents tblPanelBase As ucLogicTableLayoutPanel
    Friend WithEvents LblConfiguration As ucLogicLabelSimple
    Friend WithEvents lblFrom As ucLogicLabelSimple
    Friend WithEvents lblTo As ucLogicLabelSimple
    Friend WithEvents ColFinYear As System.Windows.Forms.ColumnHeader
    Friend WithEvents MnuShowSel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tblPanelSelections As ucLogicTableLayoutPanel
    Private WithEvents PanelMainConfig As ucLogicPanel
    Private WithEvents pnlBase As ucLogicPanel
    Friend WithEvents tbPanelStatus As ucLogicTableLayoutPanel
    Friend WithEvents pb1 As ucLogicProgressBar
    Friend WithEvents lblStatusMain As ucLogicLabelSimple
    Friend WithEvents tblBottom As ucLogicTableLayoutPanel
    Friend WithEvents pnlBrowser As ucLogicPanel
    Friend WithEvents lblSep1 As ucLogicLabelSimple
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnFilters As System.Windows.Forms.ToolStripButton
    Friend WithEvents tblLeft As ucLogicTableLayoutPanel
    Friend WithEvents lblSep2 As ucLogicLabelSimple
    Friend WithEvents btnPivot As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSettings As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton

End Class
