<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmDBStartupViewer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDBStartupViewer))
        Me.DbViewer1 = New Global.Logic.NET.UI.Dashboards.dbViewer()
        Me.SuspendLayout()
        '
        'DbViewer1
        '
        Me.DbViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DbViewer1.Location = New System.Drawing.Point(0, 0)
        Me.DbViewer1.Name = "DbViewer1"
        Me.DbViewer1.Size = New System.Drawing.Size(649, 490)
        Me.DbViewer1.TabIndex = 0
        '
        'FrmDBStartupViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(649, 490)
        Me.Controls.Add(Me.DbViewer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmDBStartupViewer"
        Me.Text = "FrmDBStartupViewer"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DbViewer1 As dbViewer
End Class
