<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGSTPatch
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGSTPatch))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabControlMain = New System.Windows.Forms.TabControl()
        Me.tpStart = New System.Windows.Forms.TabPage()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblLoginInfo = New System.Windows.Forms.Label()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tpCopyTaxGroups = New System.Windows.Forms.TabPage()
        Me.btnCopyExistingTaxGroups = New System.Windows.Forms.Button()
        Me.cmbIGST_InclNew = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbCGSTSGST_InclNew = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbIGSTNew = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbCGSTSGSTNew = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbIGST_Incl_Existing = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmbCGSTSGST_Incl_Existing = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmbIGSTExisting = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmbCGSTSGSTExisting = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.chkSelUnSelGroups = New System.Windows.Forms.CheckBox()
        Me.cmbGroupLevelNew = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lstExistingTaxGroups = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmbPreviousItemTaxGrpLevel = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tpTaxGroups = New System.Windows.Forms.TabPage()
        Me.cmbIGST_Incl = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmbCGSTSGST_Incl = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cmbIGST = New System.Windows.Forms.ComboBox()
        Me.lblIGST = New System.Windows.Forms.Label()
        Me.cmbCGSTSGST = New System.Windows.Forms.ComboBox()
        Me.lblCGSTSGST = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.cmbGroupLevel = New System.Windows.Forms.ComboBox()
        Me.lblGroupLevel = New System.Windows.Forms.Label()
        Me.btnSaveTaxGroups = New System.Windows.Forms.Button()
        Me.lstTaxGroups = New System.Windows.Forms.ListView()
        Me.colTaxGroupName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colLocalLevel = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tpFinish = New System.Windows.Forms.TabPage()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.lblNextStepMsg = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.lblDoneFinish = New System.Windows.Forms.Label()
        Me.lblFinishMsg = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnFinish = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.TabControlMain.SuspendLayout()
        Me.tpStart.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpCopyTaxGroups.SuspendLayout()
        Me.tpTaxGroups.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpFinish.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(44, 168)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(760, 268)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Welcome to GST setup for LOGIC. This wizard will help you configure New GST funct" & _
    "ionality [September 2025] in LOGIC application. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please click " & _
    "on 'Next' button to proceed." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabControlMain
        '
        Me.TabControlMain.Controls.Add(Me.tpStart)
        Me.TabControlMain.Controls.Add(Me.tpCopyTaxGroups)
        Me.TabControlMain.Controls.Add(Me.tpTaxGroups)
        Me.TabControlMain.Controls.Add(Me.tpFinish)
        Me.TabControlMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabControlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlMain.Location = New System.Drawing.Point(0, 0)
        Me.TabControlMain.Margin = New System.Windows.Forms.Padding(0)
        Me.TabControlMain.Name = "TabControlMain"
        Me.TabControlMain.SelectedIndex = 0
        Me.TabControlMain.Size = New System.Drawing.Size(819, 657)
        Me.TabControlMain.TabIndex = 0
        '
        'tpStart
        '
        Me.tpStart.Controls.Add(Me.PictureBox1)
        Me.tpStart.Controls.Add(Me.lblLoginInfo)
        Me.tpStart.Controls.Add(Me.lblWarning)
        Me.tpStart.Controls.Add(Me.Label2)
        Me.tpStart.Controls.Add(Me.Label1)
        Me.tpStart.Location = New System.Drawing.Point(4, 22)
        Me.tpStart.Name = "tpStart"
        Me.tpStart.Padding = New System.Windows.Forms.Padding(3)
        Me.tpStart.Size = New System.Drawing.Size(811, 631)
        Me.tpStart.TabIndex = 0
        Me.tpStart.Text = "Start"
        Me.tpStart.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(744, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(60, 52)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'lblLoginInfo
        '
        Me.lblLoginInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblLoginInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoginInfo.ForeColor = System.Drawing.Color.Black
        Me.lblLoginInfo.Location = New System.Drawing.Point(3, 78)
        Me.lblLoginInfo.Name = "lblLoginInfo"
        Me.lblLoginInfo.Size = New System.Drawing.Size(801, 90)
        Me.lblLoginInfo.TabIndex = 3
        Me.lblLoginInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWarning
        '
        Me.lblWarning.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarning.ForeColor = System.Drawing.Color.Red
        Me.lblWarning.Location = New System.Drawing.Point(8, 462)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(796, 62)
        Me.lblWarning.TabIndex = 2
        Me.lblWarning.Text = resources.GetString("lblWarning.Text")
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.SteelBlue
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(805, 56)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "LOGIC GST Configuration [September 2025]"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpCopyTaxGroups
        '
        Me.tpCopyTaxGroups.Controls.Add(Me.PictureBox2)
        Me.tpCopyTaxGroups.Controls.Add(Me.btnCopyExistingTaxGroups)
        Me.tpCopyTaxGroups.Controls.Add(Me.cmbIGST_InclNew)
        Me.tpCopyTaxGroups.Controls.Add(Me.Label9)
        Me.tpCopyTaxGroups.Controls.Add(Me.cmbCGSTSGST_InclNew)
        Me.tpCopyTaxGroups.Controls.Add(Me.Label8)
        Me.tpCopyTaxGroups.Controls.Add(Me.cmbIGSTNew)
        Me.tpCopyTaxGroups.Controls.Add(Me.Label7)
        Me.tpCopyTaxGroups.Controls.Add(Me.cmbCGSTSGSTNew)
        Me.tpCopyTaxGroups.Controls.Add(Me.Label5)
        Me.tpCopyTaxGroups.Controls.Add(Me.Label4)
        Me.tpCopyTaxGroups.Controls.Add(Me.cmbIGST_Incl_Existing)
        Me.tpCopyTaxGroups.Controls.Add(Me.Label15)
        Me.tpCopyTaxGroups.Controls.Add(Me.cmbCGSTSGST_Incl_Existing)
        Me.tpCopyTaxGroups.Controls.Add(Me.Label16)
        Me.tpCopyTaxGroups.Controls.Add(Me.cmbIGSTExisting)
        Me.tpCopyTaxGroups.Controls.Add(Me.Label17)
        Me.tpCopyTaxGroups.Controls.Add(Me.cmbCGSTSGSTExisting)
        Me.tpCopyTaxGroups.Controls.Add(Me.Label18)
        Me.tpCopyTaxGroups.Controls.Add(Me.Label19)
        Me.tpCopyTaxGroups.Controls.Add(Me.chkSelUnSelGroups)
        Me.tpCopyTaxGroups.Controls.Add(Me.cmbGroupLevelNew)
        Me.tpCopyTaxGroups.Controls.Add(Me.Label3)
        Me.tpCopyTaxGroups.Controls.Add(Me.lstExistingTaxGroups)
        Me.tpCopyTaxGroups.Controls.Add(Me.cmbPreviousItemTaxGrpLevel)
        Me.tpCopyTaxGroups.Controls.Add(Me.Label14)
        Me.tpCopyTaxGroups.Controls.Add(Me.Label13)
        Me.tpCopyTaxGroups.Controls.Add(Me.Label12)
        Me.tpCopyTaxGroups.Location = New System.Drawing.Point(4, 22)
        Me.tpCopyTaxGroups.Name = "tpCopyTaxGroups"
        Me.tpCopyTaxGroups.Size = New System.Drawing.Size(811, 631)
        Me.tpCopyTaxGroups.TabIndex = 8
        Me.tpCopyTaxGroups.Text = "Copy Existing Tax Groups"
        Me.tpCopyTaxGroups.UseVisualStyleBackColor = True
        '
        'btnCopyExistingTaxGroups
        '
        Me.btnCopyExistingTaxGroups.Location = New System.Drawing.Point(685, 601)
        Me.btnCopyExistingTaxGroups.Name = "btnCopyExistingTaxGroups"
        Me.btnCopyExistingTaxGroups.Size = New System.Drawing.Size(126, 27)
        Me.btnCopyExistingTaxGroups.TabIndex = 12
        Me.btnCopyExistingTaxGroups.Text = "&Copy Tax Groups"
        Me.btnCopyExistingTaxGroups.UseVisualStyleBackColor = True
        '
        'cmbIGST_InclNew
        '
        Me.cmbIGST_InclNew.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIGST_InclNew.FormattingEnabled = True
        Me.cmbIGST_InclNew.Location = New System.Drawing.Point(546, 563)
        Me.cmbIGST_InclNew.Name = "cmbIGST_InclNew"
        Me.cmbIGST_InclNew.Size = New System.Drawing.Size(262, 21)
        Me.cmbIGST_InclNew.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(405, 568)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(107, 14)
        Me.Label9.TabIndex = 52
        Me.Label9.Text = "IGST (INCL) O : "
        '
        'cmbCGSTSGST_InclNew
        '
        Me.cmbCGSTSGST_InclNew.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCGSTSGST_InclNew.FormattingEnabled = True
        Me.cmbCGSTSGST_InclNew.Location = New System.Drawing.Point(546, 541)
        Me.cmbCGSTSGST_InclNew.Name = "cmbCGSTSGST_InclNew"
        Me.cmbCGSTSGST_InclNew.Size = New System.Drawing.Size(262, 21)
        Me.cmbCGSTSGST_InclNew.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(405, 541)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(144, 14)
        Me.Label8.TabIndex = 51
        Me.Label8.Text = "CGST/SGST (INCL) O :"
        '
        'cmbIGSTNew
        '
        Me.cmbIGSTNew.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIGSTNew.FormattingEnabled = True
        Me.cmbIGSTNew.Location = New System.Drawing.Point(546, 507)
        Me.cmbIGSTNew.Name = "cmbIGSTNew"
        Me.cmbIGSTNew.Size = New System.Drawing.Size(262, 21)
        Me.cmbIGSTNew.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(415, 512)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 14)
        Me.Label7.TabIndex = 50
        Me.Label7.Text = "IGST O : "
        '
        'cmbCGSTSGSTNew
        '
        Me.cmbCGSTSGSTNew.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCGSTSGSTNew.FormattingEnabled = True
        Me.cmbCGSTSGSTNew.Location = New System.Drawing.Point(546, 485)
        Me.cmbCGSTSGSTNew.Name = "cmbCGSTSGSTNew"
        Me.cmbCGSTSGSTNew.Size = New System.Drawing.Size(262, 21)
        Me.cmbCGSTSGSTNew.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(410, 485)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 14)
        Me.Label5.TabIndex = 49
        Me.Label5.Text = "CGST/SGST O : "
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(543, 462)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(262, 20)
        Me.Label4.TabIndex = 48
        Me.Label4.Text = "Copy Tax Region As Old To"
        '
        'cmbIGST_Incl_Existing
        '
        Me.cmbIGST_Incl_Existing.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIGST_Incl_Existing.FormattingEnabled = True
        Me.cmbIGST_Incl_Existing.Location = New System.Drawing.Point(137, 563)
        Me.cmbIGST_Incl_Existing.Name = "cmbIGST_Incl_Existing"
        Me.cmbIGST_Incl_Existing.Size = New System.Drawing.Size(262, 21)
        Me.cmbIGST_Incl_Existing.TabIndex = 7
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(7, 568)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(93, 14)
        Me.Label15.TabIndex = 43
        Me.Label15.Text = "IGST (INCL) : "
        '
        'cmbCGSTSGST_Incl_Existing
        '
        Me.cmbCGSTSGST_Incl_Existing.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCGSTSGST_Incl_Existing.FormattingEnabled = True
        Me.cmbCGSTSGST_Incl_Existing.Location = New System.Drawing.Point(137, 539)
        Me.cmbCGSTSGST_Incl_Existing.Name = "cmbCGSTSGST_Incl_Existing"
        Me.cmbCGSTSGST_Incl_Existing.Size = New System.Drawing.Size(262, 21)
        Me.cmbCGSTSGST_Incl_Existing.TabIndex = 6
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(7, 541)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(130, 14)
        Me.Label16.TabIndex = 42
        Me.Label16.Text = "CGST/SGST (INCL) :"
        '
        'cmbIGSTExisting
        '
        Me.cmbIGSTExisting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIGSTExisting.FormattingEnabled = True
        Me.cmbIGSTExisting.Location = New System.Drawing.Point(137, 507)
        Me.cmbIGSTExisting.Name = "cmbIGSTExisting"
        Me.cmbIGSTExisting.Size = New System.Drawing.Size(262, 21)
        Me.cmbIGSTExisting.TabIndex = 5
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(17, 512)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(49, 14)
        Me.Label17.TabIndex = 41
        Me.Label17.Text = "IGST : "
        '
        'cmbCGSTSGSTExisting
        '
        Me.cmbCGSTSGSTExisting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCGSTSGSTExisting.FormattingEnabled = True
        Me.cmbCGSTSGSTExisting.Location = New System.Drawing.Point(137, 485)
        Me.cmbCGSTSGSTExisting.Name = "cmbCGSTSGSTExisting"
        Me.cmbCGSTSGSTExisting.Size = New System.Drawing.Size(262, 21)
        Me.cmbCGSTSGSTExisting.TabIndex = 4
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(12, 485)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(90, 14)
        Me.Label18.TabIndex = 40
        Me.Label18.Text = "CGST/SGST : "
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(12, 462)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(391, 20)
        Me.Label19.TabIndex = 39
        Me.Label19.Text = "Please Specify Existing Tax Regions"
        '
        'chkSelUnSelGroups
        '
        Me.chkSelUnSelGroups.AutoSize = True
        Me.chkSelUnSelGroups.Location = New System.Drawing.Point(7, 401)
        Me.chkSelUnSelGroups.Name = "chkSelUnSelGroups"
        Me.chkSelUnSelGroups.Size = New System.Drawing.Size(119, 17)
        Me.chkSelUnSelGroups.TabIndex = 2
        Me.chkSelUnSelGroups.Text = "Select/UnSelect All"
        Me.chkSelUnSelGroups.UseVisualStyleBackColor = True
        '
        'cmbGroupLevelNew
        '
        Me.cmbGroupLevelNew.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGroupLevelNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGroupLevelNew.FormattingEnabled = True
        Me.cmbGroupLevelNew.Location = New System.Drawing.Point(202, 420)
        Me.cmbGroupLevelNew.Name = "cmbGroupLevelNew"
        Me.cmbGroupLevelNew.Size = New System.Drawing.Size(497, 25)
        Me.cmbGroupLevelNew.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Location = New System.Drawing.Point(8, 422)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(188, 21)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "New Item Tax Group Level"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstExistingTaxGroups
        '
        Me.lstExistingTaxGroups.CheckBoxes = True
        Me.lstExistingTaxGroups.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lstExistingTaxGroups.GridLines = True
        Me.lstExistingTaxGroups.HideSelection = False
        Me.lstExistingTaxGroups.Location = New System.Drawing.Point(5, 142)
        Me.lstExistingTaxGroups.Name = "lstExistingTaxGroups"
        Me.lstExistingTaxGroups.Size = New System.Drawing.Size(694, 253)
        Me.lstExistingTaxGroups.TabIndex = 1
        Me.lstExistingTaxGroups.UseCompatibleStateImageBehavior = False
        Me.lstExistingTaxGroups.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Tax Group Name"
        Me.ColumnHeader1.Width = 287
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Local Level"
        Me.ColumnHeader2.Width = 350
        '
        'cmbPreviousItemTaxGrpLevel
        '
        Me.cmbPreviousItemTaxGrpLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPreviousItemTaxGrpLevel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPreviousItemTaxGrpLevel.FormattingEnabled = True
        Me.cmbPreviousItemTaxGrpLevel.Location = New System.Drawing.Point(202, 111)
        Me.cmbPreviousItemTaxGrpLevel.Name = "cmbPreviousItemTaxGrpLevel"
        Me.cmbPreviousItemTaxGrpLevel.Size = New System.Drawing.Size(497, 25)
        Me.cmbPreviousItemTaxGrpLevel.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label14.Location = New System.Drawing.Point(7, 112)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(189, 21)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "Select Exiting Item Tax Group Level"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(3, 62)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(801, 44)
        Me.Label13.TabIndex = 20
        Me.Label13.Text = "This option will create Existing Tax groups/Tax Regions at the New level specifie" & _
    "d. Please select the Item group level and Tax Regions where you want to create t" & _
    "ax groups/Regions" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "."
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.SteelBlue
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(811, 50)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "LOGIC GST Configuration - Copy Tax Groups/Regions"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpTaxGroups
        '
        Me.tpTaxGroups.Controls.Add(Me.cmbIGST_Incl)
        Me.tpTaxGroups.Controls.Add(Me.Label27)
        Me.tpTaxGroups.Controls.Add(Me.cmbCGSTSGST_Incl)
        Me.tpTaxGroups.Controls.Add(Me.Label26)
        Me.tpTaxGroups.Controls.Add(Me.cmbIGST)
        Me.tpTaxGroups.Controls.Add(Me.lblIGST)
        Me.tpTaxGroups.Controls.Add(Me.cmbCGSTSGST)
        Me.tpTaxGroups.Controls.Add(Me.lblCGSTSGST)
        Me.tpTaxGroups.Controls.Add(Me.Label6)
        Me.tpTaxGroups.Controls.Add(Me.PictureBox5)
        Me.tpTaxGroups.Controls.Add(Me.cmbGroupLevel)
        Me.tpTaxGroups.Controls.Add(Me.lblGroupLevel)
        Me.tpTaxGroups.Controls.Add(Me.btnSaveTaxGroups)
        Me.tpTaxGroups.Controls.Add(Me.lstTaxGroups)
        Me.tpTaxGroups.Controls.Add(Me.Label10)
        Me.tpTaxGroups.Controls.Add(Me.Label11)
        Me.tpTaxGroups.Location = New System.Drawing.Point(4, 22)
        Me.tpTaxGroups.Name = "tpTaxGroups"
        Me.tpTaxGroups.Size = New System.Drawing.Size(811, 631)
        Me.tpTaxGroups.TabIndex = 5
        Me.tpTaxGroups.Text = "Tax Groups"
        Me.tpTaxGroups.UseVisualStyleBackColor = True
        '
        'cmbIGST_Incl
        '
        Me.cmbIGST_Incl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIGST_Incl.FormattingEnabled = True
        Me.cmbIGST_Incl.Location = New System.Drawing.Point(141, 493)
        Me.cmbIGST_Incl.Name = "cmbIGST_Incl"
        Me.cmbIGST_Incl.Size = New System.Drawing.Size(262, 21)
        Me.cmbIGST_Incl.TabIndex = 5
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(11, 498)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(93, 14)
        Me.Label27.TabIndex = 29
        Me.Label27.Text = "IGST (INCL) : "
        '
        'cmbCGSTSGST_Incl
        '
        Me.cmbCGSTSGST_Incl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCGSTSGST_Incl.FormattingEnabled = True
        Me.cmbCGSTSGST_Incl.Location = New System.Drawing.Point(141, 469)
        Me.cmbCGSTSGST_Incl.Name = "cmbCGSTSGST_Incl"
        Me.cmbCGSTSGST_Incl.Size = New System.Drawing.Size(262, 21)
        Me.cmbCGSTSGST_Incl.TabIndex = 4
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(11, 471)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(130, 14)
        Me.Label26.TabIndex = 27
        Me.Label26.Text = "CGST/SGST (INCL) :"
        '
        'cmbIGST
        '
        Me.cmbIGST.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIGST.FormattingEnabled = True
        Me.cmbIGST.Location = New System.Drawing.Point(141, 437)
        Me.cmbIGST.Name = "cmbIGST"
        Me.cmbIGST.Size = New System.Drawing.Size(262, 21)
        Me.cmbIGST.TabIndex = 3
        '
        'lblIGST
        '
        Me.lblIGST.AutoSize = True
        Me.lblIGST.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIGST.Location = New System.Drawing.Point(21, 442)
        Me.lblIGST.Name = "lblIGST"
        Me.lblIGST.Size = New System.Drawing.Size(49, 14)
        Me.lblIGST.TabIndex = 25
        Me.lblIGST.Text = "IGST : "
        '
        'cmbCGSTSGST
        '
        Me.cmbCGSTSGST.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCGSTSGST.FormattingEnabled = True
        Me.cmbCGSTSGST.Location = New System.Drawing.Point(141, 415)
        Me.cmbCGSTSGST.Name = "cmbCGSTSGST"
        Me.cmbCGSTSGST.Size = New System.Drawing.Size(262, 21)
        Me.cmbCGSTSGST.TabIndex = 2
        '
        'lblCGSTSGST
        '
        Me.lblCGSTSGST.AutoSize = True
        Me.lblCGSTSGST.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCGSTSGST.Location = New System.Drawing.Point(16, 415)
        Me.lblCGSTSGST.Name = "lblCGSTSGST"
        Me.lblCGSTSGST.Size = New System.Drawing.Size(90, 14)
        Me.lblCGSTSGST.TabIndex = 23
        Me.lblCGSTSGST.Text = "CGST/SGST : "
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 392)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(391, 20)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Please Specify Tax Region To Use For CGST/SGST And IGST"
        '
        'PictureBox5
        '
        Me.PictureBox5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(747, 0)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(60, 52)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox5.TabIndex = 21
        Me.PictureBox5.TabStop = False
        '
        'cmbGroupLevel
        '
        Me.cmbGroupLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGroupLevel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGroupLevel.FormattingEnabled = True
        Me.cmbGroupLevel.Location = New System.Drawing.Point(115, 347)
        Me.cmbGroupLevel.Name = "cmbGroupLevel"
        Me.cmbGroupLevel.Size = New System.Drawing.Size(423, 25)
        Me.cmbGroupLevel.TabIndex = 1
        '
        'lblGroupLevel
        '
        Me.lblGroupLevel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGroupLevel.Location = New System.Drawing.Point(9, 349)
        Me.lblGroupLevel.Name = "lblGroupLevel"
        Me.lblGroupLevel.Size = New System.Drawing.Size(100, 21)
        Me.lblGroupLevel.TabIndex = 1
        Me.lblGroupLevel.Text = "Select Group Level"
        Me.lblGroupLevel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSaveTaxGroups
        '
        Me.btnSaveTaxGroups.Location = New System.Drawing.Point(681, 601)
        Me.btnSaveTaxGroups.Name = "btnSaveTaxGroups"
        Me.btnSaveTaxGroups.Size = New System.Drawing.Size(126, 27)
        Me.btnSaveTaxGroups.TabIndex = 6
        Me.btnSaveTaxGroups.Text = "&Update Tax Groups"
        Me.btnSaveTaxGroups.UseVisualStyleBackColor = True
        '
        'lstTaxGroups
        '
        Me.lstTaxGroups.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTaxGroupName, Me.colLocalLevel})
        Me.lstTaxGroups.GridLines = True
        Me.lstTaxGroups.HideSelection = False
        Me.lstTaxGroups.Location = New System.Drawing.Point(7, 92)
        Me.lstTaxGroups.Name = "lstTaxGroups"
        Me.lstTaxGroups.Size = New System.Drawing.Size(797, 253)
        Me.lstTaxGroups.TabIndex = 7
        Me.lstTaxGroups.UseCompatibleStateImageBehavior = False
        Me.lstTaxGroups.View = System.Windows.Forms.View.Details
        '
        'colTaxGroupName
        '
        Me.colTaxGroupName.Text = "Tax Group Name"
        Me.colTaxGroupName.Width = 287
        '
        'colLocalLevel
        '
        Me.colLocalLevel.Text = "Local Level"
        Me.colLocalLevel.Width = 350
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(7, 56)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(531, 32)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "This option will create Tax groups at the level specified. Please select the grou" & _
    "p level where you want to create tax groups."
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.SteelBlue
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(0, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(811, 50)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "LOGIC GST Configuration - Tax Groups"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpFinish
        '
        Me.tpFinish.Controls.Add(Me.PictureBox8)
        Me.tpFinish.Controls.Add(Me.lblNextStepMsg)
        Me.tpFinish.Controls.Add(Me.btnExit)
        Me.tpFinish.Controls.Add(Me.lblDoneFinish)
        Me.tpFinish.Controls.Add(Me.lblFinishMsg)
        Me.tpFinish.Location = New System.Drawing.Point(4, 22)
        Me.tpFinish.Name = "tpFinish"
        Me.tpFinish.Size = New System.Drawing.Size(811, 631)
        Me.tpFinish.TabIndex = 7
        Me.tpFinish.Text = "Finish"
        Me.tpFinish.UseVisualStyleBackColor = True
        '
        'PictureBox8
        '
        Me.PictureBox8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(751, 3)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(60, 52)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox8.TabIndex = 5
        Me.PictureBox8.TabStop = False
        '
        'lblNextStepMsg
        '
        Me.lblNextStepMsg.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNextStepMsg.ForeColor = System.Drawing.Color.Green
        Me.lblNextStepMsg.Location = New System.Drawing.Point(10, 339)
        Me.lblNextStepMsg.Name = "lblNextStepMsg"
        Me.lblNextStepMsg.Size = New System.Drawing.Size(528, 192)
        Me.lblNextStepMsg.TabIndex = 4
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(722, 599)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(86, 29)
        Me.btnExit.TabIndex = 3
        Me.btnExit.Text = "&Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'lblDoneFinish
        '
        Me.lblDoneFinish.BackColor = System.Drawing.Color.SteelBlue
        Me.lblDoneFinish.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDoneFinish.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDoneFinish.ForeColor = System.Drawing.Color.White
        Me.lblDoneFinish.Location = New System.Drawing.Point(0, 0)
        Me.lblDoneFinish.Name = "lblDoneFinish"
        Me.lblDoneFinish.Size = New System.Drawing.Size(811, 56)
        Me.lblDoneFinish.TabIndex = 2
        Me.lblDoneFinish.Text = "Done"
        Me.lblDoneFinish.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFinishMsg
        '
        Me.lblFinishMsg.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinishMsg.Location = New System.Drawing.Point(9, 74)
        Me.lblFinishMsg.Name = "lblFinishMsg"
        Me.lblFinishMsg.Size = New System.Drawing.Size(612, 251)
        Me.lblFinishMsg.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TabControlMain, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 93.98496!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.015038!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(819, 700)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TableLayoutPanel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 657)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(819, 43)
        Me.Panel1.TabIndex = 2
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 5
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 149.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.btnBack, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnNext, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnFinish, 4, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(819, 43)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'btnBack
        '
        Me.btnBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnBack.Location = New System.Drawing.Point(534, 3)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(90, 37)
        Me.btnBack.TabIndex = 0
        Me.btnBack.Text = "<<Back"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnNext.Location = New System.Drawing.Point(630, 3)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(90, 37)
        Me.btnNext.TabIndex = 1
        Me.btnNext.Text = "Next>>"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnFinish
        '
        Me.btnFinish.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFinish.Location = New System.Drawing.Point(726, 3)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(90, 37)
        Me.btnFinish.TabIndex = 2
        Me.btnFinish.Text = "Finish"
        Me.btnFinish.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(751, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(60, 52)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 54
        Me.PictureBox2.TabStop = False
        '
        'frmGSTPatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(819, 700)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGSTPatch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LOGIC GST Patch [September 2025]"
        Me.TabControlMain.ResumeLayout(False)
        Me.tpStart.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpCopyTaxGroups.ResumeLayout(False)
        Me.tpCopyTaxGroups.PerformLayout()
        Me.tpTaxGroups.ResumeLayout(False)
        Me.tpTaxGroups.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpFinish.ResumeLayout(False)
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabControlMain As System.Windows.Forms.TabControl
    Friend WithEvents tpStart As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tpTaxGroups As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnFinish As System.Windows.Forms.Button
    Friend WithEvents btnSaveTaxGroups As System.Windows.Forms.Button
    Friend WithEvents lstTaxGroups As System.Windows.Forms.ListView
    Friend WithEvents colTaxGroupName As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblGroupLevel As System.Windows.Forms.Label
    Friend WithEvents cmbGroupLevel As System.Windows.Forms.ComboBox
    Friend WithEvents tpFinish As System.Windows.Forms.TabPage
    Friend WithEvents lblFinishMsg As System.Windows.Forms.Label
    Friend WithEvents lblDoneFinish As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents colLocalLevel As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents lblNextStepMsg As System.Windows.Forms.Label
    Friend WithEvents lblLoginInfo As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents cmbIGST As System.Windows.Forms.ComboBox
    Friend WithEvents lblIGST As System.Windows.Forms.Label
    Friend WithEvents cmbCGSTSGST As System.Windows.Forms.ComboBox
    Friend WithEvents lblCGSTSGST As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbIGST_Incl As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents cmbCGSTSGST_Incl As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents tpCopyTaxGroups As System.Windows.Forms.TabPage
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbPreviousItemTaxGrpLevel As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lstExistingTaxGroups As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmbGroupLevelNew As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkSelUnSelGroups As System.Windows.Forms.CheckBox
    Friend WithEvents cmbIGST_Incl_Existing As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmbCGSTSGST_Incl_Existing As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmbIGSTExisting As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmbCGSTSGSTExisting As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cmbIGST_InclNew As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbCGSTSGST_InclNew As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbIGSTNew As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbCGSTSGSTNew As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnCopyExistingTaxGroups As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

End Class
