' STAND-IN for CefSharp's ChromiumWebBrowser, which is not served here and can't run: a plain
' control that keeps the address it was given, shows it, fetches nothing, and raises FrameLoadEnd
' shortly after each load, from another thread as CefSharp does. Its frame runs no script.
Imports System.Drawing
Imports System.Threading.Tasks
Imports System.Windows.Forms

Namespace CefSharp

    Public Interface IFrame
        Sub ExecuteJavaScriptAsync(ByVal Code As String)
    End Interface

    Public Class FrameLoadEndEventArgs
        Inherits EventArgs
        Public Sub New(ByVal Frame As IFrame, ByVal Url As String)
            Me.Frame = Frame
            Me.Url = Url
        End Sub
        Public ReadOnly Property Frame As IFrame
        Public ReadOnly Property Url As String
    End Class

End Namespace

Namespace CefSharp.WinForms

    Public Class ChromiumWebBrowser
        Inherits Control
        Implements IFrame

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
            Task.Delay(200).ContinueWith(Sub(t) RaiseEvent FrameLoadEnd(Me, New FrameLoadEndEventArgs(Me, Url)))
        End Sub

        ''' <summary>No page is fetched, so there is no script to run.</summary>
        Public Sub ExecuteJavaScriptAsync(ByVal Code As String) Implements IFrame.ExecuteJavaScriptAsync
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            TextRenderer.DrawText(e.Graphics, "Page: " & Address, Font, ClientRectangle, Color.Black, TextFormatFlags.WordBreak)
        End Sub
    End Class

End Namespace
