' STAND-IN for CefSharp's ChromiumWebBrowser, which is not served here and can't run: a plain
' control that keeps the address it was given, shows it, fetches nothing, and raises FrameLoadEnd
' shortly after each load, from another thread as CefSharp does.
Imports System.Drawing
Imports System.Threading.Tasks
Imports System.Windows.Forms

Namespace CefSharp

    Public Class FrameLoadEndEventArgs
        Inherits EventArgs
        Public Sub New(ByVal Url As String)
            Me.Url = Url
        End Sub
        Public ReadOnly Property Url As String
    End Class

End Namespace

Namespace CefSharp.WinForms

    Public Class ChromiumWebBrowser
        Inherits Control

        Public Event FrameLoadEnd(ByVal sender As Object, ByVal e As FrameLoadEndEventArgs)

        Public Sub New(ByVal Address As String)
            BackColor = Color.White
            Load(Address)
        End Sub

        Public ReadOnly Property Address As String

        Public Overloads Sub Load(ByVal Url As String)
            _Address = Url
            Text = Url
            Invalidate()
            Task.Delay(200).ContinueWith(Sub(t) RaiseEvent FrameLoadEnd(Me, New FrameLoadEndEventArgs(Url)))
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            TextRenderer.DrawText(e.Graphics, "Page: " & Address, Font, ClientRectangle, Color.Black, TextFormatFlags.WordBreak)
        End Sub
    End Class

End Namespace
