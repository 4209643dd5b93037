<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCreateGSTPatch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCreateGSTPatch))
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnFinish = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TabControlMain = New System.Windows.Forms.TabControl()
        Me.tpTaxAccounts = New System.Windows.Forms.TabPage()
        Me.txtPrintConfigCodes = New System.Windows.Forms.TextBox()
        Me.txtItemGrpLevel = New Logic.NET.UI.Controls.ucLogicNumericTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblGSTNo = New System.Windows.Forms.Label()
        Me.chkAccountsSearch = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControlMain.SuspendLayout()
        Me.tpTaxAccounts.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.btnFinish, 3, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(549, 32)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'btnFinish
        '
        Me.btnFinish.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFinish.Location = New System.Drawing.Point(456, 3)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(90, 26)
        Me.btnFinish.TabIndex = 0
        Me.btnFinish.Text = "Finish"
        Me.btnFinish.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TableLayoutPanel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 497)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(549, 32)
        Me.Panel1.TabIndex = 2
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
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(549, 529)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'TabControlMain
        '
        Me.TabControlMain.Controls.Add(Me.tpTaxAccounts)
        Me.TabControlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlMain.Location = New System.Drawing.Point(0, 0)
        Me.TabControlMain.Margin = New System.Windows.Forms.Padding(0)
        Me.TabControlMain.Name = "TabControlMain"
        Me.TabControlMain.SelectedIndex = 0
        Me.TabControlMain.Size = New System.Drawing.Size(549, 497)
        Me.TabControlMain.TabIndex = 0
        '
        'tpTaxAccounts
        '
        Me.tpTaxAccounts.Controls.Add(Me.txtPrintConfigCodes)
        Me.tpTaxAccounts.Controls.Add(Me.txtItemGrpLevel)
        Me.tpTaxAccounts.Controls.Add(Me.Label1)
        Me.tpTaxAccounts.Controls.Add(Me.lblGSTNo)
        Me.tpTaxAccounts.Controls.Add(Me.chkAccountsSearch)
        Me.tpTaxAccounts.Controls.Add(Me.Label4)
        Me.tpTaxAccounts.Controls.Add(Me.Label5)
        Me.tpTaxAccounts.Location = New System.Drawing.Point(4, 22)
        Me.tpTaxAccounts.Name = "tpTaxAccounts"
        Me.tpTaxAccounts.Size = New System.Drawing.Size(541, 471)
        Me.tpTaxAccounts.TabIndex = 2
        Me.tpTaxAccounts.Text = "Tax Accounts"
        Me.tpTaxAccounts.UseVisualStyleBackColor = True
        '
        'txtPrintConfigCodes
        '
        Me.txtPrintConfigCodes.Location = New System.Drawing.Point(158, 167)
        Me.txtPrintConfigCodes.Margin = New System.Windows.Forms.Padding(1)
        Me.txtPrintConfigCodes.Name = "txtPrintConfigCodes"
        Me.txtPrintConfigCodes.Size = New System.Drawing.Size(325, 20)
        Me.txtPrintConfigCodes.TabIndex = 5
        Me.txtPrintConfigCodes.Text = "185,186,187,121"
        '
        'txtItemGrpLevel
        '
        Me.txtItemGrpLevel.ActAsTextBox = False
        Me.txtItemGrpLevel.AllowDecimal = False
        Me.txtItemGrpLevel.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtItemGrpLevel.DecimalLength = CType(0, Short)
        Me.txtItemGrpLevel.DoNotShowCalculator = False
        Me.txtItemGrpLevel.FormatNumber = Logic.NET.UI.Controls.ucLogicNumericTextBox.NumFormat.NumberWithNegative
        Me.txtItemGrpLevel.GetFormattedText = "1"
        Me.txtItemGrpLevel.Location = New System.Drawing.Point(158, 125)
        Me.txtItemGrpLevel.MaxLength = 32767
        Me.txtItemGrpLevel.Name = "txtItemGrpLevel"
        Me.txtItemGrpLevel.OverWrite = False
        Me.txtItemGrpLevel.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtItemGrpLevel.ReadOnly = False
        Me.txtItemGrpLevel.SelectedText = ""
        Me.txtItemGrpLevel.SelectionLength = 0
        Me.txtItemGrpLevel.SelectionStart = "1"
        Me.txtItemGrpLevel.ShowFormatted = False
        Me.txtItemGrpLevel.Size = New System.Drawing.Size(47, 26)
        Me.txtItemGrpLevel.TabIndex = 4
        Me.txtItemGrpLevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtItemGrpLevel.TrapEnterKey = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 173)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(138, 14)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Print Configuration : "
        '
        'lblGSTNo
        '
        Me.lblGSTNo.AutoSize = True
        Me.lblGSTNo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGSTNo.Location = New System.Drawing.Point(10, 132)
        Me.lblGSTNo.Name = "lblGSTNo"
        Me.lblGSTNo.Size = New System.Drawing.Size(128, 14)
        Me.lblGSTNo.TabIndex = 3
        Me.lblGSTNo.Text = "Item Group Level : "
        '
        'chkAccountsSearch
        '
        Me.chkAccountsSearch.AutoSize = True
        Me.chkAccountsSearch.Location = New System.Drawing.Point(10, 103)
        Me.chkAccountsSearch.Name = "chkAccountsSearch"
        Me.chkAccountsSearch.Size = New System.Drawing.Size(118, 17)
        Me.chkAccountsSearch.TabIndex = 2
        Me.chkAccountsSearch.Text = "&Accounts Selection"
        Me.chkAccountsSearch.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(7, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(278, 14)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Following Details Will be Send To Customer"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.SteelBlue
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(541, 56)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "GST Patch Creation"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmCreateGSTPatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(549, 529)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCreateGSTPatch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Create GST Patch"
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControlMain.ResumeLayout(False)
        Me.tpTaxAccounts.ResumeLayout(False)
        Me.tpTaxAccounts.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnFinish As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabControlMain As System.Windows.Forms.TabControl
    Friend WithEvents tpTaxAccounts As System.Windows.Forms.TabPage
    Friend WithEvents chkAccountsSearch As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblGSTNo As System.Windows.Forms.Label
    Friend WithEvents txtItemGrpLevel As NET.UI.Controls.ucLogicNumericTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPrintConfigCodes As System.Windows.Forms.TextBox
End Class
