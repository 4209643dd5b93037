''' <summary>
''' On opening, loads the dashboard at FileName into DbViewer1 and forwards the viewer's Loaded
''' event.
''' </summary>
Public Class FrmDBStartupViewer

    Public Property FileName As String

    Public Event Loaded()

    Private Sub DbViewer1_Loaded() Handles DbViewer1.Loaded

        RaiseEvent Loaded()

    End Sub

    Private Sub FrmDBStartupViewer_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' FileName must be set before the form is shown, because it is read here only once.
        DbViewer1.LoadDashboard(FileName)

    End Sub
End Class
