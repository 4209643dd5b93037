' Shows a help page in an embedded Chromium browser that fills the form and is created when the
' form loads; in RDP mode the browser's context menu is cleared, and a script runs in each frame
' as it finishes loading.
Imports System.Windows.Forms
Imports CefSharp.WinForms

Public Class frmDbHelp
    Private WithEvents ChromeBrowser As ChromiumWebBrowser


    Private Sub frmDbHelp_ImeModeChanged(sender As Object, e As EventArgs) Handles Me.ImeModeChanged

    End Sub

    Private Sub frmDbHelp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadHelp()
    End Sub

    Private Sub LoadHelp()
        ChromeBrowser = Nothing
        If ChromeBrowser Is Nothing Then
            ChromeBrowser = New ChromiumWebBrowser("http://www.dashboard-vendor.example/dashboards/dbhelp.html")
            ' The FrameLoadEnd handler checks the same RDP setting again, so the control and the
            ' page script follow one flag.
            If [Shared].SharedMethods.ClsLOGICGlobal.ClsRDPUserSettings.SystemUnderRDPMode Then ChromeBrowser.ContextMenu = Nothing
            ChromeBrowser.Dock = DockStyle.Fill
            Me.Controls.Add(ChromeBrowser)
            ChromeBrowser.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Fires for every frame, subframes included, so the script is re-run after each navigation or
    ''' reload.
    ''' </summary>
    Private Sub ChromeBrowser_FrameLoadEnd(sender As Object, e As CefSharp.FrameLoadEndEventArgs) Handles ChromeBrowser.FrameLoadEnd
        If [Shared].SharedMethods.ClsLOGICGlobal.ClsRDPUserSettings.SystemUnderRDPMode Then
            e.Frame.ExecuteJavaScriptAsync(dbViewer.NoContextMenuScript)
        End If
    End Sub

End Class
