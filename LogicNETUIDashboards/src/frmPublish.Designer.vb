<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPublish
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPublish))
        Me.UcLogicTableLayoutPanel1 = New Logic.NET.UI.WinControls.ucLogicTableLayoutPanel(Me.components)
        Me.lblpublishTo = New Logic.NET.UI.WinControls.ucLogicLabelSimple()
        Me.txtPublishTo = New Logic.NET.UI.WinControls.ucLogicTextBox(Me.components)
        Me.lblPublish = New Logic.NET.UI.WinControls.ucLogicLabelSimple()
        Me.btnOk = New Logic.NET.UI.WinControls.ucLogicButtonSimple()
        Me.btnClose = New Logic.NET.UI.WinControls.ucLogicButtonSimple()
        Me.UcLogicTableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UcLogicTableLayoutPanel1
        '
        Me.UcLogicTableLayoutPanel1.ColumnCount = 5
        Me.UcLogicTableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 36.81592!))
        Me.UcLogicTableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 63.18408!))
        Me.UcLogicTableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 192.0!))
        Me.UcLogicTableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 57.0!))
        Me.UcLogicTableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 87.0!))
        Me.UcLogicTableLayoutPanel1.Controls.Add(Me.txtPublishTo, 2, 3)
        Me.UcLogicTableLayoutPanel1.Controls.Add(Me.lblpublishTo, 1, 3)
        Me.UcLogicTableLayoutPanel1.Controls.Add(Me.lblPublish, 1, 1)
        Me.UcLogicTableLayoutPanel1.Controls.Add(Me.btnOk, 3, 7)
        Me.UcLogicTableLayoutPanel1.Controls.Add(Me.btnClose, 4, 7)
        Me.UcLogicTableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcLogicTableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UcLogicTableLayoutPanel1.Name = "UcLogicTableLayoutPanel1"
        Me.UcLogicTableLayoutPanel1.RowCount = 8
        Me.UcLogicTableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.UcLogicTableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.UcLogicTableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.UcLogicTableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.UcLogicTableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.UcLogicTableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.UcLogicTableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 111.0!))
        Me.UcLogicTableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.UcLogicTableLayoutPanel1.Size = New System.Drawing.Size(530, 339)
        Me.UcLogicTableLayoutPanel1.TabIndex = 0
        '
        'lblpublishTo
        '
        Me.lblpublishTo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblpublishTo.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpublishTo.Location = New System.Drawing.Point(74, 109)
        Me.lblpublishTo.Name = "lblpublishTo"
        Me.lblpublishTo.Size = New System.Drawing.Size(116, 22)
        Me.lblpublishTo.TabIndex = 0
        Me.lblpublishTo.Text = "Publish To"
        Me.lblpublishTo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPublishTo
        '
        Me.txtPublishTo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPublishTo.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPublishTo.Location = New System.Drawing.Point(196, 112)
        Me.txtPublishTo.Multiline = True
        Me.txtPublishTo.Name = "txtPublishTo"
        Me.txtPublishTo.NullText = ""
        Me.txtPublishTo.PropAllowConertSpaceToPer = False
        Me.txtPublishTo.PropBlockCharacters = ""
        Me.txtPublishTo.PropBlockSpecialChar = False
        Me.txtPublishTo.PropUseLanguage = False
        Me.UcLogicTableLayoutPanel1.SetRowSpan(Me.txtPublishTo, 3)
        Me.txtPublishTo.Size = New System.Drawing.Size(186, 81)
        Me.txtPublishTo.TabIndex = 1
        '
        'lblPublish
        '
        Me.lblPublish.AutoSize = True
        Me.UcLogicTableLayoutPanel1.SetColumnSpan(Me.lblPublish, 3)
        Me.lblPublish.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPublish.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPublish.Location = New System.Drawing.Point(74, 37)
        Me.lblPublish.Name = "lblPublish"
        Me.lblPublish.Size = New System.Drawing.Size(365, 56)
        Me.lblPublish.TabIndex = 2
        Me.lblPublish.Text = "Enter email id of the users you want to publish dashboard to. Dashborad will be p" & _
    "ublished to the users account on Contoso Cloud website(http://www.contosocloud.example)"
        '
        'btnOk
        '
        Me.btnOk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnOk.Location = New System.Drawing.Point(385, 307)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(57, 32)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "&Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnClose.Location = New System.Drawing.Point(442, 307)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(88, 32)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmPublish
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(530, 339)
        Me.Controls.Add(Me.UcLogicTableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPublish"
        Me.Text = "Publish Dashboard"
        Me.UcLogicTableLayoutPanel1.ResumeLayout(False)
        Me.UcLogicTableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcLogicTableLayoutPanel1 As WinControls.ucLogicTableLayoutPanel
    Friend WithEvents lblpublishTo As WinControls.ucLogicLabelSimple
    Friend WithEvents txtPublishTo As WinControls.ucLogicTextBox
    Friend WithEvents lblPublish As WinControls.ucLogicLabelSimple
    Friend WithEvents btnOk As WinControls.ucLogicButtonSimple
    Friend WithEvents btnClose As WinControls.ucLogicButtonSimple
End Class
