<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClassUIDBSettings
    Inherits Logic.NET.LogicCommDll.LogicGlobalFormWrapper

    'This procedure disposes the form and is required by the Windows Form Designer.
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
    Private Sub InitializeComponent()
        Me.tblLayout = New Logic.NET.Win.Base.ClassLogicContainerWrapper
        Me.btnClose = New Logic.NET.Win.Base.ClassLogicButtonWrapper(Me)
        Me.btnSave = New Logic.NET.Win.Base.ClassLogicButtonWrapper(Me)
        Me.lblHeading = New Logic.NET.Win.Base.ClassLogicLabelWrapper(Me)
        Me.lblSelectTheme = New Logic.NET.Win.Base.ClassLogicLabelWrapper(Me)
        Me.cmbThemes = New Logic.NET.Win.Base.ClassLogicComboBoxWrapper(Me)
        Me.lstBoxOptions = New Logic.NET.Win.Base.ClassLogicCheckedListBoxWrapper(Me)
        Me.lstDateGrouping = New Logic.NET.Win.Base.ClassLogicCheckedListBoxWrapper(Me)
        Me.GpBoxOptions = New Logic.NET.Win.Base.ClassLogicContainerWrapper
        Me.lblTemplate = New Logic.NET.Win.Base.ClassLogicLabelWrapper(Me)
        Me.cmbTemplate = New Logic.NET.Win.Base.ClassLogicComboBoxWrapper(Me)
        Me.lblRecordsToFetch = New Logic.NET.Win.Base.ClassLogicLabelWrapper(Me)
        Me.txtRecordsToFetch = New Logic.NET.Win.Base.ClassLogicNumericTextboxWrapper(Me)
        Me.lblObjectCount = New Logic.NET.Win.Base.ClassLogicLabelWrapper(Me)
        Me.txtObjectCount = New Logic.NET.Win.Base.ClassLogicNumericTextboxWrapper(Me)
        Me.lblPivotSettings = New Logic.NET.Win.Base.ClassLogicLabelWrapper(Me)
        Me.GpBoxPivotOptions = New Logic.NET.Win.Base.ClassLogicContainerWrapper
        Me.lstBoxPivotOptions = New Logic.NET.Win.Base.ClassLogicCheckedListBoxWrapper(Me)
        Me.lblPivotTheme = New Logic.NET.Win.Base.ClassLogicLabelWrapper(Me)
        Me.cmbPivotTheme = New Logic.NET.Win.Base.ClassLogicComboBoxWrapper(Me)
        Me.cmbPivotAppearance = New Logic.NET.Win.Base.ClassLogicComboBoxWrapper(Me)
        Me.lblPivotAppearance = New Logic.NET.Win.Base.ClassLogicLabelWrapper(Me)
        Me.lblPivotPageTemplate = New Logic.NET.Win.Base.ClassLogicLabelWrapper(Me)
        Me.cmbPivotTemplate = New Logic.NET.Win.Base.ClassLogicComboBoxWrapper(Me)
        Me.chkLoadChartOnStartup = New Logic.NET.Win.Base.ClassLogicCheckBoxWrapper(Me)
        Me.chkLoadPivotOnStartup = New Logic.NET.Win.Base.ClassLogicCheckBoxWrapper(Me)
        Me.lblChartHeight = New Logic.NET.Win.Base.ClassLogicLabelWrapper(Me)
        Me.cmbChartHeight = New Logic.NET.Win.Base.ClassLogicComboBoxWrapper(Me)
        Me.cmbDateRangeCharts = New Logic.NET.Win.Base.ClassLogicComboBoxWrapper(Me)
        Me.cmbDateRangePivot = New Logic.NET.Win.Base.ClassLogicComboBoxWrapper(Me)
        Me.lblSelectDateRangeTable = New Logic.NET.Win.Base.ClassLogicLabelWrapper(Me)
        Me.lblSelectDateRangeCharts = New Logic.NET.Win.Base.ClassLogicLabelWrapper(Me)
        Me.lblToTable = New Logic.NET.Win.Base.ClassLogicLabelWrapper(Me)
        Me.lblToChart = New Logic.NET.Win.Base.ClassLogicLabelWrapper(Me)
        Me.txtFromDateChart = New Logic.NET.Win.Base.ClassLogicDateControlWrapper(Me)
        Me.txtToDateChart = New Logic.NET.Win.Base.ClassLogicDateControlWrapper(Me)
        Me.txtFromDateTable = New Logic.NET.Win.Base.ClassLogicDateControlWrapper(Me)
        Me.txtToDateTable = New Logic.NET.Win.Base.ClassLogicDateControlWrapper(Me)
        Me.txtTitle = New Logic.NET.Win.Base.ClassLogicTextBoxWrapper(Me)
        Me.lblTitle = New Logic.NET.Win.Base.ClassLogicLabelWrapper(Me)
        Me.cmbDefaultDateRange = New Logic.NET.Win.Base.ClassLogicComboBoxWrapper(Me)
        Me.cmbLabelInterSection = New Logic.NET.Win.Base.ClassLogicComboBoxWrapper(Me)
        Me.lblDefaultDateRange = New Logic.NET.Win.Base.ClassLogicLabelWrapper(Me)
        Me.lblOriginalTitle = New Logic.NET.Win.Base.ClassLogicLabelWrapper(Me)
        Me.lblDrillDownChart = New Logic.NET.Win.Base.ClassLogicLabelWrapper(Me)
        Me.cmbDrillDownChart = New Logic.NET.Win.Base.ClassLogicComboBoxWrapper(Me)
        Me.tblLayout.SuspendLayout()
        Me.GpBoxOptions.SuspendLayout()
        Me.GpBoxPivotOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'tblLayout
        '
        Me.tblLayout.Name = "tblLayout"
        '
        'btnClose
        '
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'lblHeading
        '
        Me.lblHeading.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeading.Name = "lblHeading"
        Me.lblHeading.Text = "Dashboard Properties"
        Me.lblHeading.TextAlign = Logic.NET.win.base.LogicContentAlignment.MiddleCenter
        '
        'lblSelectTheme
        '
        Me.lblSelectTheme.Name = "lblSelectTheme"
        Me.lblSelectTheme.Text = "Select Theme"
        Me.lblSelectTheme.TextAlign = Logic.NET.win.base.LogicContentAlignment.MiddleCenter
        '
        'cmbThemes
        '
        Me.cmbThemes.DropDownStyle = Logic.NET.Win.base.LogicComboBoxStyle.DropDownList
        Me.cmbThemes.Items.AddRange(New Object() {"flat-azure", "flat-azure-dark", "flat-lime", "flat-lime-dark", "flat-saffron", "flat-saffron-dark", "gradient-azure", "gradient-azure-dark", "gradient-lime", "gradient-lime-dark", "gradient-saffron", "gradient-saffron-dark", "bootstrap-theme", "high-contrast-01", "high-contrast-02", "material", "office-365", "accumulation"})
        Me.cmbThemes.Name = "cmbThemes"
        '
        'lstBoxOptions
        '
        Me.lstBoxOptions.Items.AddRange(New Object() {"Do Not Plot Labels", "Plot Tables Also", "Enable Zooming", "Enable CrossHair", "Enable 3D", "Show Major Grid Lines X-Axis", "Show Major Grid Lines Y-Axis", "Show Minor Grid Lines X-Axis", "Show Minor Grid Lines Y-Axis", "Plot Tables Only", "Include Sparklines in Labels", "Show Data Labels in Pie/Doughnut charts", "Add Pivot Report in Dashboard"})
        Me.lstBoxOptions.List = New String() {"Do Not Plot Labels", "Plot Tables Also", "Enable Zooming", "Enable CrossHair", "Enable 3D", "Show Major Grid Lines X-Axis", "Show Major Grid Lines Y-Axis", "Show Minor Grid Lines X-Axis", "Show Minor Grid Lines Y-Axis", "Plot Tables Only", "Include Sparklines in Labels", "Show Data Labels in Pie/Doughnut charts", "Add Pivot Report in Dashboard"}
        Me.lstBoxOptions.ListIndex = -1
        Me.lstBoxOptions.ListItemData = Nothing
        Me.lstBoxOptions.Name = "lstBoxOptions"
        '
        'lstDateGrouping
        '
        Me.lstDateGrouping.Items.AddRange(New Object() {"Date", "Month + Year", "Year", "WeekDay Name", "Month Comparison", "Weekday Comparison", "Financial Year"})
        Me.lstDateGrouping.List = New String() {"Date", "Month + Year", "Year", "WeekDay Name", "Month Comparison", "Weekday Comparison", "Financial Year"}
        Me.lstDateGrouping.ListIndex = -1
        Me.lstDateGrouping.ListItemData = New String() {"0", "0", "0", "0", "0", "0", "0"}
        Me.lstDateGrouping.Name = "lstDateGrouping"
        Me.lstDateGrouping.TabIndex = 49
        '
        'GpBoxOptions
        '
        Me.GpBoxOptions.Name = "GpBoxOptions"
        Me.GpBoxOptions.Text = "Options"
        '
        'lblTemplate
        '
        Me.lblTemplate.Name = "lblTemplate"
        Me.lblTemplate.Text = "Select Page Template"
        Me.lblTemplate.TextAlign = Logic.NET.win.base.LogicContentAlignment.MiddleCenter
        '
        'cmbTemplate
        '
        Me.cmbTemplate.DropDownStyle = Logic.NET.Win.base.LogicComboBoxStyle.DropDownList
        Me.cmbTemplate.Items.AddRange(New Object() {"Template 1", "Template 2", "Template 3", "Template 4", "Template 5"})
        Me.cmbTemplate.Name = "cmbTemplate"
        '
        'lblRecordsToFetch
        '
        Me.lblRecordsToFetch.Name = "lblRecordsToFetch"
        Me.lblRecordsToFetch.Text = "Records To Fetch"
        Me.lblRecordsToFetch.TextAlign = Logic.NET.win.base.LogicContentAlignment.MiddleCenter
        '
        'txtRecordsToFetch
        '
        Me.txtRecordsToFetch.ActAsTextBox = False
        Me.txtRecordsToFetch.AllowDecimal = False
        Me.txtRecordsToFetch.CharacterCasing = Logic.NET.win.base.LogicCharacterCasing.Normal
        Me.txtRecordsToFetch.DecimalLength = 0
        Me.txtRecordsToFetch.FormatNumber = Logic.NET.win.base.ClassLogicNumericTextboxWrapper.NumFormat.Int
        Me.txtRecordsToFetch.Name = "txtRecordsToFetch"
        Me.txtRecordsToFetch.Readonly = False
        Me.txtRecordsToFetch.TextAlign = Logic.NET.win.base.LogicHorizontalAlignment.Left
        '
        'lblObjectCount
        '
        Me.lblObjectCount.Name = "lblObjectCount"
        Me.lblObjectCount.Text = "Object Count"
        Me.lblObjectCount.TextAlign = Logic.NET.win.base.LogicContentAlignment.MiddleCenter
        '
        'txtObjectCount
        '
        Me.txtObjectCount.ActAsTextBox = False
        Me.txtObjectCount.AllowDecimal = False
        Me.txtObjectCount.CharacterCasing = Logic.NET.win.base.LogicCharacterCasing.Normal
        Me.txtObjectCount.DecimalLength = 0
        Me.txtObjectCount.FormatNumber = Logic.NET.win.base.ClassLogicNumericTextboxWrapper.NumFormat.Int
        Me.txtObjectCount.Name = "txtObjectCount"
        Me.txtObjectCount.Readonly = False
        Me.txtObjectCount.TextAlign = Logic.NET.win.base.LogicHorizontalAlignment.Left
        '
        'lblPivotSettings
        '
        Me.lblPivotSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPivotSettings.Name = "lblPivotSettings"
        Me.lblPivotSettings.Text = "Pivot Settings"
        Me.lblPivotSettings.TextAlign = Logic.NET.win.base.LogicContentAlignment.MiddleCenter
        '
        'GpBoxPivotOptions
        '
        Me.GpBoxPivotOptions.Name = "GpBoxPivotOptions"
        Me.GpBoxPivotOptions.Text = "Options"
        '
        'lstBoxPivotOptions
        '
        Me.lstBoxPivotOptions.Items.AddRange(New Object() {"Frozen Row Header", "Frozen Column Header", "Allow Filtering", "Enable Column Resizing", "Enable Tooltip", "Hide Row Grand Total", "Hide Column Grand Total", "Group By Date"})
        Me.lstBoxPivotOptions.List = New String() {"Frozen Row Header", "Frozen Column Header", "Allow Filtering", "Enable Column Resizing", "Enable Tooltip", "Hide Row Grand Total", "Hide Column Grand Total", "Group By Date"}
        Me.lstBoxPivotOptions.ListIndex = -1
        Me.lstBoxPivotOptions.ListItemData = Nothing
        Me.lstBoxPivotOptions.Name = "lstBoxPivotOptions"
        '
        'lblPivotTheme
        '
        Me.lblPivotTheme.Name = "lblPivotTheme"
        Me.lblPivotTheme.Text = "Select Theme"
        Me.lblPivotTheme.TextAlign = Logic.NET.win.base.LogicContentAlignment.MiddleCenter
        '
        'cmbPivotTheme
        '
        Me.cmbPivotTheme.DropDownStyle = Logic.NET.Win.base.LogicComboBoxStyle.DropDownList
        Me.cmbPivotTheme.Items.AddRange(New Object() {"flat-azure", "flat-azure-dark", "flat-lime", "flat-lime-dark", "flat-saffron", "flat-saffron-dark", "gradient-azure", "gradient-azure-dark", "gradient-lime", "gradient-lime-dark", "gradient-saffron", "gradient-saffron-dark", "bootstrap-theme", "high-contrast-01", "high-contrast-02", "material", "office-365"})
        Me.cmbPivotTheme.Name = "cmbPivotTheme"
        '
        'cmbPivotAppearance
        '
        Me.cmbPivotAppearance.DropDownStyle = Logic.NET.Win.base.LogicComboBoxStyle.DropDownList
        Me.cmbPivotAppearance.Items.AddRange(New Object() {"Normal layout", "No summaries layout", "Excel-like layout", "Top summary layout"})
        Me.cmbPivotAppearance.Name = "cmbPivotAppearance"
        '
        'lblPivotAppearance
        '
        Me.lblPivotAppearance.Name = "lblPivotAppearance"
        Me.lblPivotAppearance.Text = "Appearance"
        Me.lblPivotAppearance.TextAlign = Logic.NET.win.base.LogicContentAlignment.MiddleCenter
        '
        'lblPivotPageTemplate
        '
        Me.lblPivotPageTemplate.Borderstyle = Logic.NET.win.base.LogicControlBorderStyle.Fixed3D
        Me.lblPivotPageTemplate.Dock = Logic.NET.win.base.LogicDockStyle.Fill
        Me.lblPivotPageTemplate.Location = New System.Drawing.Point(5, 378)
        Me.lblPivotPageTemplate.Name = "lblPivotPageTemplate"
        Me.lblPivotPageTemplate.Size = New System.Drawing.Size(120, 21)
        Me.lblPivotPageTemplate.TabIndex = 33
        Me.lblPivotPageTemplate.Text = "Page Template"
        Me.lblPivotPageTemplate.TextAlign = Logic.NET.win.base.LogicContentAlignment.MiddleCenter
        '
        'cmbPivotTemplate
        '
        Me.cmbPivotTemplate.Dock = Logic.NET.win.base.LogicDockStyle.Fill
        Me.cmbPivotTemplate.DropDownStyle = Logic.NET.Win.base.LogicComboBoxStyle.DropDownList
        Me.cmbPivotTemplate.Items.AddRange(New Object() {"Template 1", "Template 2", "Template 3", "Template 4", "Template 5"})
        Me.cmbPivotTemplate.Location = New System.Drawing.Point(125, 378)
        Me.cmbPivotTemplate.Name = "cmbPivotTemplate"
        Me.cmbPivotTemplate.Size = New System.Drawing.Size(297, 21)
        Me.cmbPivotTemplate.TabIndex = 34
        '
        'chkLoadChartOnStartup
        '
        Me.chkLoadChartOnStartup.Dock = Logic.NET.win.base.LogicDockStyle.Fill
        Me.chkLoadChartOnStartup.Location = New System.Drawing.Point(5, 210)
        Me.chkLoadChartOnStartup.Name = "chkLoadChartOnStartup"
        Me.chkLoadChartOnStartup.Size = New System.Drawing.Size(240, 21)
        Me.chkLoadChartOnStartup.TabIndex = 35
        Me.chkLoadChartOnStartup.Text = "Load Chart On Startup"
        Me.chkLoadChartOnStartup.UseVisualStyleBackColor = True
        '
        'chkLoadPivotOnStartup
        '
        Me.chkLoadPivotOnStartup.Dock = Logic.NET.win.base.LogicDockStyle.Fill
        Me.chkLoadPivotOnStartup.Location = New System.Drawing.Point(5, 420)
        Me.chkLoadPivotOnStartup.Name = "chkLoadPivotOnStartup"
        Me.chkLoadPivotOnStartup.Size = New System.Drawing.Size(240, 21)
        Me.chkLoadPivotOnStartup.TabIndex = 36
        Me.chkLoadPivotOnStartup.Text = "Load Pivot Table On Startup"
        Me.chkLoadPivotOnStartup.UseVisualStyleBackColor = True
        '
        'lblChartHeight
        '
        Me.lblChartHeight.Borderstyle = Logic.NET.win.base.LogicControlBorderStyle.Fixed3D
        Me.lblChartHeight.Dock = Logic.NET.win.base.LogicDockStyle.Fill
        Me.lblChartHeight.Location = New System.Drawing.Point(5, 210)
        Me.lblChartHeight.Name = "lblChartHeight"
        Me.lblChartHeight.Size = New System.Drawing.Size(120, 21)
        Me.lblChartHeight.TabIndex = 37
        Me.lblChartHeight.Text = "Chart Height"
        Me.lblChartHeight.TextAlign = Logic.NET.win.base.LogicContentAlignment.MiddleCenter
        '
        'cmbChartHeight
        '
        Me.cmbChartHeight.Dock = Logic.NET.win.base.LogicDockStyle.Fill
        Me.cmbChartHeight.DropDownStyle = Logic.NET.Win.base.LogicComboBoxStyle.DropDownList
        Me.cmbChartHeight.Location = New System.Drawing.Point(125, 210)
        Me.cmbChartHeight.Name = "cmbChartHeight"
        Me.cmbChartHeight.Size = New System.Drawing.Size(297, 21)
        Me.cmbChartHeight.TabIndex = 38
        '
        'cmbDateRangeCharts
        '
        Me.cmbDateRangeCharts.Dock = Logic.NET.win.base.LogicDockStyle.Fill
        Me.cmbDateRangeCharts.DropDownStyle = Logic.NET.Win.base.LogicComboBoxStyle.DropDownList
        Me.cmbDateRangeCharts.Items.AddRange(New Object() {"Today", "Last One Day", "Last 7 Days", "Last 15 Days", "Last 30 Days"})
        Me.cmbDateRangeCharts.Location = New System.Drawing.Point(171, 273)
        Me.cmbDateRangeCharts.Name = "cmbDateRangeCharts"
        Me.cmbDateRangeCharts.Size = New System.Drawing.Size(260, 21)
        Me.cmbDateRangeCharts.TabIndex = 43
        '
        'cmbDefaultDateRange
        '
        Me.cmbDefaultDateRange.Dock = Logic.NET.win.base.LogicDockStyle.Fill
        Me.cmbDefaultDateRange.DropDownStyle = Logic.NET.Win.base.LogicComboBoxStyle.DropDownList
        Me.cmbDefaultDateRange.Items.AddRange(New Object() {"Today", "Last One Day", "Last 7 Days", "Last 15 Days", "Last 30 Days", "Last Quarter"})
        Me.cmbDefaultDateRange.Location = New System.Drawing.Point(171, 273)
        Me.cmbDefaultDateRange.Name = "cmbDefaultDateRange"
        Me.cmbDefaultDateRange.Size = New System.Drawing.Size(260, 21)
        Me.cmbDefaultDateRange.TabIndex = 43
        '
        'cmbLabelInterSection
        '
        Me.cmbLabelInterSection.Items.AddRange(New Object() {"None", "rotate45", "rotate90", "trim", "multipleRows", "wrapByWord", "hide"})
        Me.cmbLabelInterSection.DropDownStyle = Logic.NET.Win.base.LogicComboBoxStyle.DropDownList
        Me.cmbLabelInterSection.Name = "cmbLabelInterSection"
        '
        'cmbDateRangePivot
        '
        Me.cmbDateRangePivot.Dock = Logic.NET.win.base.LogicDockStyle.Fill
        Me.cmbDateRangePivot.DropDownStyle = Logic.NET.Win.base.LogicComboBoxStyle.DropDownList
        Me.cmbDateRangePivot.Items.AddRange(New Object() {"Today", "Last One Day", "Last 7 Days", "Last 15 Days", "Last 30 Days"})
        Me.cmbDateRangePivot.Location = New System.Drawing.Point(171, 504)
        Me.cmbDateRangePivot.Name = "cmbDateRangePivot"
        Me.cmbDateRangePivot.Size = New System.Drawing.Size(260, 21)
        Me.cmbDateRangePivot.TabIndex = 44
        '
        'lblDefaultDateRange
        '
        Me.lblDefaultDateRange.Borderstyle = Logic.NET.win.base.LogicControlBorderStyle.Fixed3D
        Me.lblDefaultDateRange.Name = "lblDefaultDateRange"
        Me.lblDefaultDateRange.TabIndex = 45
        Me.lblDefaultDateRange.Text = "Set Default Date Range"
        Me.lblDefaultDateRange.TextAlign = Logic.NET.win.base.LogicContentAlignment.MiddleCenter
        '
        'lblOriginalTitle
        '
        Me.lblOriginalTitle.Borderstyle = Logic.NET.win.base.LogicControlBorderStyle.None
        Me.lblOriginalTitle.Name = "lblOriginalTitle"
        Me.lblOriginalTitle.TabIndex = 45
        Me.lblOriginalTitle.Text = ""
        Me.lblOriginalTitle.TextAlign = Logic.NET.win.base.LogicContentAlignment.MiddleCenter
        '
        'lblSelectDateRangeCharts
        '
        Me.lblSelectDateRangeCharts.Borderstyle = Logic.NET.win.base.LogicControlBorderStyle.Fixed3D
        Me.lblSelectDateRangeCharts.Dock = Logic.NET.win.base.LogicDockStyle.Fill
        Me.lblSelectDateRangeCharts.Location = New System.Drawing.Point(5, 294)
        Me.lblSelectDateRangeCharts.Name = "lblSelectDateRangeCharts"
        Me.lblSelectDateRangeCharts.Size = New System.Drawing.Size(166, 21)
        Me.lblSelectDateRangeCharts.TabIndex = 46
        Me.lblSelectDateRangeCharts.Text = "Select Date Range"
        Me.lblSelectDateRangeCharts.TextAlign = Logic.NET.win.base.LogicContentAlignment.MiddleCenter
        Me.lblSelectDateRangeCharts.Borderstyle = Logic.NET.win.base.LogicControlBorderStyle.Fixed3D
        Me.lblSelectDateRangeCharts.Dock = Logic.NET.win.base.LogicDockStyle.Fill
        Me.lblSelectDateRangeCharts.Location = New System.Drawing.Point(5, 294)
        Me.lblSelectDateRangeCharts.Name = "lblSelectDateRangeCharts"
        Me.lblSelectDateRangeCharts.Size = New System.Drawing.Size(166, 21)
        Me.lblSelectDateRangeCharts.TabIndex = 46
        Me.lblSelectDateRangeCharts.Text = "Select Date Range"
        Me.lblSelectDateRangeCharts.TextAlign = Logic.NET.win.base.LogicContentAlignment.MiddleCenter
        '
        'lblToChart
        '
        Me.lblToChart.Borderstyle = Logic.NET.win.base.LogicControlBorderStyle.Fixed3D
        Me.lblToChart.Dock = Logic.NET.win.base.LogicDockStyle.Fill
        Me.lblToChart.Location = New System.Drawing.Point(251, 294)
        Me.lblToChart.Name = "lblToChart"
        Me.lblToChart.Size = New System.Drawing.Size(20, 21)
        Me.lblToChart.TabIndex = 47
        Me.lblToChart.Text = "to"
        Me.lblToChart.TextAlign = Logic.NET.win.base.LogicContentAlignment.MiddleCenter
        '
        'lblToTable
        '
        Me.lblToTable.Borderstyle = Logic.NET.win.base.LogicControlBorderStyle.Fixed3D
        Me.lblToTable.Dock = Logic.NET.win.base.LogicDockStyle.Fill
        Me.lblToTable.Location = New System.Drawing.Point(251, 525)
        Me.lblToTable.Name = "lblToTable"
        Me.lblToTable.Size = New System.Drawing.Size(20, 21)
        Me.lblToTable.TabIndex = 48
        Me.lblToTable.Text = "to"
        Me.lblToTable.TextAlign = Logic.NET.win.base.LogicContentAlignment.MiddleCenter
        '
        'txtFromDateChart
        '
        Me.txtFromDateChart.CharacterCasing = Logic.NET.Win.base.LogicCharacterCasing.Normal
        Me.txtFromDateChart.DateEntryRequired = False
        Me.txtFromDateChart.DateFormat = Logic.NET.Win.base.ClassLogicDateControlWrapper.DateFormatEnum.DDMMMYYYY
        Me.txtFromDateChart.DateRangeFrom = Nothing
        Me.txtFromDateChart.DateRangeTo = Nothing
        Me.txtFromDateChart.Dock = Logic.NET.win.base.LogicDockStyle.Fill
        Me.txtFromDateChart.Location = New System.Drawing.Point(171, 294)
        Me.txtFromDateChart.Name = "txtFromDateChart"
        Me.txtFromDateChart.PromptInvalidDate = False
        Me.txtFromDateChart.Readonly = False
        Me.txtFromDateChart.ReturnMMYYDateAs = Logic.NET.Win.base.ClassLogicDateControlWrapper.ReturnMMYYDateAsEnum.YYYYMMmmDD
        Me.txtFromDateChart.Size = New System.Drawing.Size(80, 21)
        Me.txtFromDateChart.TabIndex = 49
        Me.txtFromDateChart.TextAlign = Logic.NET.Win.base.LogicContentAlignment.MiddleLeft
        '
        'txtToDateChart
        '
        Me.txtToDateChart.CharacterCasing = Logic.NET.Win.base.LogicCharacterCasing.Normal
        Me.txtToDateChart.DateEntryRequired = False
        Me.txtToDateChart.DateFormat = Logic.NET.Win.base.ClassLogicDateControlWrapper.DateFormatEnum.DDMMMYYYY
        Me.txtToDateChart.DateRangeFrom = Nothing
        Me.txtToDateChart.DateRangeTo = Nothing
        Me.txtToDateChart.Dock = Logic.NET.win.base.LogicDockStyle.Fill
        Me.txtToDateChart.Location = New System.Drawing.Point(271, 294)
        Me.txtToDateChart.Name = "txtToDateChart"
        Me.txtToDateChart.PromptInvalidDate = False
        Me.txtToDateChart.Readonly = False
        Me.txtToDateChart.ReturnMMYYDateAs = Logic.NET.Win.base.ClassLogicDateControlWrapper.ReturnMMYYDateAsEnum.YYYYMMmmDD
        Me.txtToDateChart.Size = New System.Drawing.Size(80, 21)
        Me.txtToDateChart.TabIndex = 50
        Me.txtToDateChart.TextAlign = Logic.NET.Win.base.LogicContentAlignment.MiddleLeft
        '
        'txtFromDateTable
        '
        Me.txtFromDateTable.CharacterCasing = Logic.NET.Win.base.LogicCharacterCasing.Normal
        Me.txtFromDateTable.DateEntryRequired = False
        Me.txtFromDateTable.DateFormat = Logic.NET.Win.base.ClassLogicDateControlWrapper.DateFormatEnum.DDMMMYYYY
        Me.txtFromDateTable.DateRangeFrom = Nothing
        Me.txtFromDateTable.DateRangeTo = Nothing
        Me.txtFromDateTable.Dock = Logic.NET.win.base.LogicDockStyle.Fill
        Me.txtFromDateTable.Location = New System.Drawing.Point(171, 525)
        Me.txtFromDateTable.Name = "txtFromDateTable"
        Me.txtFromDateTable.PromptInvalidDate = False
        Me.txtFromDateTable.Readonly = False
        Me.txtFromDateTable.ReturnMMYYDateAs = Logic.NET.Win.base.ClassLogicDateControlWrapper.ReturnMMYYDateAsEnum.YYYYMMmmDD
        Me.txtFromDateTable.Size = New System.Drawing.Size(80, 21)
        Me.txtFromDateTable.TabIndex = 51
        Me.txtFromDateTable.TextAlign = Logic.NET.Win.base.LogicContentAlignment.MiddleLeft
        '
        'txtToDateTable
        '
        Me.txtToDateTable.CharacterCasing = Logic.NET.Win.base.LogicCharacterCasing.Normal
        Me.txtToDateTable.DateEntryRequired = False
        Me.txtToDateTable.DateFormat = Logic.NET.Win.base.ClassLogicDateControlWrapper.DateFormatEnum.DDMMMYYYY
        Me.txtToDateTable.DateRangeFrom = Nothing
        Me.txtToDateTable.DateRangeTo = Nothing
        Me.txtToDateTable.Dock = Logic.NET.win.base.LogicDockStyle.Fill
        Me.txtToDateTable.Location = New System.Drawing.Point(271, 525)
        Me.txtToDateTable.Name = "txtToDateTable"
        Me.txtToDateTable.PromptInvalidDate = False
        Me.txtToDateTable.Readonly = False
        Me.txtToDateTable.ReturnMMYYDateAs = Logic.NET.Win.base.ClassLogicDateControlWrapper.ReturnMMYYDateAsEnum.YYYYMMmmDD
        Me.txtToDateTable.Size = New System.Drawing.Size(80, 21)
        Me.txtToDateTable.TabIndex = 52
        Me.txtToDateTable.TextAlign = Logic.NET.Win.base.LogicContentAlignment.MiddleLeft
        '
        'lblDrillDownChart
        '
        Me.lblDrillDownChart.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDrillDownChart.Name = "lblDrillDownChart"
        Me.lblDrillDownChart.Text = "Drill Down Chart"
        '
        'cmbDrillDownChart
        '
        Me.cmbDrillDownChart.DropDownStyle = Logic.NET.Win.base.LogicComboBoxStyle.DropDownList
        Me.cmbDrillDownChart.Items.AddRange(New Object() {"None", "Column", "Stacking Column", "Bar", "Stacking Bar", "Line", "Step Line", "Spline", "Area", "Step Area", "Spline Area", "Stacking Area", "Pie", "Doughnut", "Pyramid", "Funnel", "Scatter", "Bubble"})
        Me.cmbDrillDownChart.Name = "cmbDrillDownChart"
        '
        'txtTitle
        '
        Me.txtTitle.Text = ""
        Me.txtTitle.Name = "txtTitle"
        '
        'lblTitle
        '
        Me.lblTitle.Text = "Title"
        Me.lblTitle.Name = "lblTitle "
        '
        'ClassUIDBSettings
        '
        Me.ClientSize = New System.Drawing.Size(470, 630)
        Me.Name = "ClassUIDBSettings"
        Me.Text = "Dashboard Settings"

    End Sub
    Public WithEvents tblLayout As Logic.NET.Win.Base.ClassLogicContainerWrapper
    Public WithEvents btnClose As Logic.NET.Win.Base.ClassLogicButtonWrapper
    Public WithEvents btnSave As Logic.NET.Win.Base.ClassLogicButtonWrapper
    Public WithEvents lblHeading As Logic.NET.Win.Base.ClassLogicLabelWrapper
    Public WithEvents lblSelectTheme As Logic.NET.Win.Base.ClassLogicLabelWrapper
    Public WithEvents cmbThemes As Logic.NET.Win.Base.ClassLogicComboBoxWrapper
    Public WithEvents GpBoxOptions As Logic.NET.Win.Base.ClassLogicContainerWrapper
    Public WithEvents lstBoxOptions As Logic.NET.Win.Base.ClassLogicCheckedListBoxWrapper
    Public WithEvents cmbTemplate As Logic.NET.Win.Base.ClassLogicComboBoxWrapper
    Public WithEvents lblTemplate As Logic.NET.Win.Base.ClassLogicLabelWrapper
    Public WithEvents lblRecordsToFetch As Logic.NET.Win.Base.ClassLogicLabelWrapper
    Public WithEvents txtRecordsToFetch As Logic.NET.Win.Base.ClassLogicNumericTextboxWrapper
    Public WithEvents txtObjectCount As Logic.NET.Win.Base.ClassLogicNumericTextboxWrapper
    Public WithEvents lblObjectCount As Logic.NET.Win.Base.ClassLogicLabelWrapper
    Public WithEvents lblPivotSettings As Logic.NET.Win.Base.ClassLogicLabelWrapper
    Public WithEvents GpBoxPivotOptions As Logic.NET.Win.Base.ClassLogicContainerWrapper
    Public WithEvents lstBoxPivotOptions As Logic.NET.Win.Base.ClassLogicCheckedListBoxWrapper
    Public WithEvents lblPivotAppearance As Logic.NET.Win.Base.ClassLogicLabelWrapper
    Public WithEvents cmbPivotAppearance As Logic.NET.Win.Base.ClassLogicComboBoxWrapper
    Public WithEvents cmbPivotTheme As Logic.NET.Win.Base.ClassLogicComboBoxWrapper
    Public WithEvents lblPivotTheme As Logic.NET.Win.Base.ClassLogicLabelWrapper
    Public WithEvents lblPivotPageTemplate As Logic.NET.Win.Base.ClassLogicLabelWrapper
    Public WithEvents cmbPivotTemplate As Logic.NET.Win.Base.ClassLogicComboBoxWrapper
    Public WithEvents chkLoadChartOnStartup As Logic.NET.Win.Base.ClassLogicCheckBoxWrapper
    Public WithEvents chkLoadPivotOnStartup As Logic.NET.Win.Base.ClassLogicCheckBoxWrapper
    Public WithEvents lblChartHeight As Logic.NET.Win.Base.ClassLogicLabelWrapper
    Public WithEvents cmbChartHeight As Logic.NET.Win.Base.ClassLogicComboBoxWrapper
    Public WithEvents cmbDateRangeCharts As Logic.NET.Win.Base.ClassLogicComboBoxWrapper
    Public WithEvents cmbDateRangePivot As Logic.NET.Win.Base.ClassLogicComboBoxWrapper
    Public WithEvents lblSelectDateRangeTable As Logic.NET.Win.Base.ClassLogicLabelWrapper
    Public WithEvents lblSelectDateRangeCharts As Logic.NET.Win.Base.ClassLogicLabelWrapper
    Public WithEvents lblToChart As Logic.NET.Win.Base.ClassLogicLabelWrapper
    Public WithEvents lblToTable As Logic.NET.Win.Base.ClassLogicLabelWrapper
    Public WithEvents txtFromDateChart As Logic.NET.Win.Base.ClassLogicDateControlWrapper
    Public WithEvents txtToDateChart As Logic.NET.Win.Base.ClassLogicDateControlWrapper
    Public WithEvents txtFromDateTable As Logic.NET.Win.Base.ClassLogicDateControlWrapper
    Public WithEvents txtToDateTable As Logic.NET.Win.Base.ClassLogicDateControlWrapper
    Public WithEvents txtTitle As Logic.NET.Win.Base.ClassLogicTextBoxWrapper
    Public WithEvents lblTitle As Logic.NET.Win.Base.ClassLogicLabelWrapper
    Public WithEvents lstDateGrouping As Logic.NET.Win.Base.ClassLogicCheckedListBoxWrapper
    Public WithEvents cmbDefaultDateRange As Logic.NET.Win.Base.ClassLogicComboBoxWrapper
    Public WithEvents lblDefaultDateRange As Logic.NET.Win.Base.ClassLogicLabelWrapper
    Public WithEvents lblOriginalTitle As Logic.NET.Win.Base.ClassLogicLabelWrapper
    Public WithEvents cmbLabelInterSection As Logic.NET.win.base.ClassLogicComboBoxWrapper
    Public WithEvents lblDrillDownChart As Logic.NET.Win.Base.ClassLogicLabelWrapper
    Public WithEvents cmbDrillDownChart As Logic.NET.Win.Base.ClassLogicComboBoxWrapper
End Class
