<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dbViewer
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dbViewer))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlBrowser = New System.Windows.Forms.Panel()
        Me.pnlLoading = New System.Windows.Forms.Panel()
        Me.pbLoading = New System.Windows.Forms.PictureBox()
        Me.tsDbViewer = New System.Windows.Forms.ToolStrip()
        Me.btnRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tsSave = New System.Windows.Forms.ToolStripButton()
        Me.tsViewInBrowser = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnPublish = New System.Windows.Forms.ToolStripButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlBrowser.SuspendLayout()
        Me.pnlLoading.SuspendLayout()
        CType(Me.pbLoading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsDbViewer.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.pnlBrowser, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.tsDbViewer, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(715, 545)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'pnlBrowser
        '
        Me.pnlBrowser.BackColor = System.Drawing.Color.White
        Me.pnlBrowser.Controls.Add(Me.pnlLoading)
        Me.pnlBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBrowser.Location = New System.Drawing.Point(0, 30)
        Me.pnlBrowser.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlBrowser.Name = "pnlBrowser"
        Me.pnlBrowser.Size = New System.Drawing.Size(715, 515)
        Me.pnlBrowser.TabIndex = 21
        '
        'pnlLoading
        '
        Me.pnlLoading.Controls.Add(Me.pbLoading)
        Me.pnlLoading.Location = New System.Drawing.Point(63, 16)
        Me.pnlLoading.Name = "pnlLoading"
        Me.pnlLoading.Size = New System.Drawing.Size(580, 472)
        Me.pnlLoading.TabIndex = 3
        '
        'pbLoading
        '
        Me.pbLoading.Image = CType(resources.GetObject("pbLoading.Image"), System.Drawing.Image)
        Me.pbLoading.Location = New System.Drawing.Point(224, 164)
        Me.pbLoading.Name = "pbLoading"
        Me.pbLoading.Size = New System.Drawing.Size(122, 118)
        Me.pbLoading.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbLoading.TabIndex = 0
        Me.pbLoading.TabStop = False
        '
        'tsDbViewer
        '
        Me.tsDbViewer.BackColor = System.Drawing.Color.White
        Me.tsDbViewer.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsDbViewer.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsDbViewer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnRefresh, Me.tsSave, Me.tsViewInBrowser, Me.tsbtnPublish})
        Me.tsDbViewer.Location = New System.Drawing.Point(0, 0)
        Me.tsDbViewer.Name = "tsDbViewer"
        Me.tsDbViewer.Size = New System.Drawing.Size(715, 30)
        Me.tsDbViewer.TabIndex = 22
        Me.tsDbViewer.Text = "ToolStrip1"
        '
        'btnRefresh
        '
        Me.btnRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnRefresh.Image = CType(resources.GetObject("btnRefresh.Image"), System.Drawing.Image)
        Me.btnRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(28, 27)
        Me.btnRefresh.Text = "Refresh"
        '
        'tsSave
        '
        Me.tsSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsSave.Image = CType(resources.GetObject("tsSave.Image"), System.Drawing.Image)
        Me.tsSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsSave.Name = "tsSave"
        Me.tsSave.Size = New System.Drawing.Size(28, 27)
        Me.tsSave.Text = "Save"
        Me.tsSave.Visible = False
        '
        'tsViewInBrowser
        '
        Me.tsViewInBrowser.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsViewInBrowser.Image = CType(resources.GetObject("tsViewInBrowser.Image"), System.Drawing.Image)
        Me.tsViewInBrowser.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsViewInBrowser.Name = "tsViewInBrowser"
        Me.tsViewInBrowser.Size = New System.Drawing.Size(28, 27)
        Me.tsViewInBrowser.Text = "View in browser"
        '
        'tsbtnPublish
        '
        Me.tsbtnPublish.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnPublish.Image = CType(resources.GetObject("tsbtnPublish.Image"), System.Drawing.Image)
        Me.tsbtnPublish.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnPublish.Name = "tsbtnPublish"
        Me.tsbtnPublish.Size = New System.Drawing.Size(28, 27)
        Me.tsbtnPublish.Text = "ToolStripButton1"
        Me.tsbtnPublish.Visible = False
        '
        'dbViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "dbViewer"
        Me.Size = New System.Drawing.Size(715, 545)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.pnlBrowser.ResumeLayout(False)
        Me.pnlLoading.ResumeLayout(False)
        CType(Me.pbLoading, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsDbViewer.ResumeLayout(False)
        Me.tsDbViewer.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents pnlBrowser As Panel
    Friend WithEvents tsDbViewer As ToolStrip
    Friend WithEvents tsSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsViewInBrowser As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlLoading As System.Windows.Forms.Panel
    Friend WithEvents pbLoading As System.Windows.Forms.PictureBox
    Friend WithEvents tsbtnPublish As System.Windows.Forms.ToolStripButton
End Class
