' Shows a dashboard HTML file from disk in a Chromium browser, with a centered loading panel
' covering it until a frame finishes loading. LoadDashboard replaces the browser control on each
' call and, under RDP mode, hides the open-in-browser and save buttons. The FrameLoadEnd handler
' runs ShowDB on the UI thread to swap the panel for the browser and raises Loaded once per
' LoadDashboard call. Refresh reloads the same path.
Imports Logic.NET.GlobalClasses
Imports Logic.NET.HTMLDashboardObjects
Imports Logic.NET.Shared
Imports System.IO
Imports Logic.NET.ReportGrid
Imports Logic.Reports.Classes
Public Class dbViewer
    Private WithEvents ChromeBrowser As CefSharp.WinForms.ChromiumWebBrowser
    Private VarFileName As String
    Public Event Loaded()
    ''' <summary>
    ''' True from LoadDashboard until the first frame finishes, so Loaded fires once per load even
    ''' when the page has several frames.
    ''' </summary>
    Private VarLoad As Boolean
    Public Property ClsRep As ILogicReport
    ''' <summary>Run in each loaded frame in RDP mode: the page then opens no context menu.</summary>
    Friend Const NoContextMenuScript As String = "document.addEventListener('contextmenu', function (ev) { ev.preventDefault(); });"
    Public Sub LoadDashboard(ByVal FileName As String, ByVal DataSource As DataTable, ByVal dbPage As dbPage)
    End Sub
    Public Sub LoadDashboard(FileName As String)
        VarLoad = True
        ' These buttons are only hidden here and are never made visible again on later calls.
        If SharedMethods.ClsLOGICGlobal.ClsRDPUserSettings.SystemUnderRDPMode Then
            tsViewInBrowser.Visible = False
            tsSave.Visible = False
        End If

        VarFileName = FileName
        ' The previous browser control is disposed and removed, and the loading panel is re-added so it covers
        ' the panel until a frame loads.
        If ChromeBrowser IsNot Nothing Then ChromeBrowser.Dispose()
        pnlBrowser.Controls.Clear()
        pnlBrowser.Controls.Add(pnlLoading)
        SetLoadingPanel()
        pnlLoading.Visible = True
        ChromeBrowser = Nothing
        If ChromeBrowser Is Nothing Then
            ChromeBrowser = New CefSharp.WinForms.ChromiumWebBrowser("file://" & Replace(FileName, "\", "/"))
            If SharedMethods.ClsLOGICGlobal.ClsRDPUserSettings.SystemUnderRDPMode Then
                ChromeBrowser.ContextMenu = Nothing
            End If
            ChromeBrowser.Dock = DockStyle.Fill
            pnlBrowser.Controls.Add(ChromeBrowser)
            ' The browser stays hidden until ShowDB runs after a frame load.
            ChromeBrowser.Visible = False
        Else
            ChromeBrowser.Load("file://" & Replace(FileName, "\", "/"))
        End If
    End Sub
    Private Sub SetLoadingPanel()
        ' Centers the panel in the control, e.g. a width of 800 and a panel width of 200 give Left
        ' 300; DoEvents then lets the panel paint before the browser starts.
        pnlLoading.Left = (Width - pnlLoading.Width) / 2
        pnlLoading.Top = (Height - pnlLoading.Height) / 2
        pnlLoading.Visible = True
        Application.DoEvents()
    End Sub
   
    Private Sub tsViewInBrowser_Click(sender As Object, e As EventArgs) Handles tsViewInBrowser.Click
        Try
            ' Opens the file with the shell's default handler for its type.
            Diagnostics.Process.Start(VarFileName)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        Try
            ChromeBrowser.Load("file://" & Replace(VarFileName, "\", "/"))
        Catch ex As Exception

        End Try
    End Sub
    Private Sub dbViewer_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If pnlLoading.Visible Then SetLoadingPanel()
    End Sub

    Private Sub ChromeBrowser_FrameLoadEnd(sender As Object, e As CefSharp.FrameLoadEndEventArgs) Handles ChromeBrowser.FrameLoadEnd
        If SharedMethods.ClsLOGICGlobal.ClsRDPUserSettings.SystemUnderRDPMode Then
            ' The script runs in every frame that loads, not only the main one.
            e.Frame.ExecuteJavaScriptAsync(NoContextMenuScript)
        End If
        ShowDB()
        If VarLoad Then

            VarLoad = False
            RaiseEvent Loaded()
        End If
    End Sub
    Private Sub ShowDB()
        ' FrameLoadEnd may be raised off the UI thread, so the method re-enters itself there
        ' through Invoke before it touches the controls.
        If InvokeRequired Then
            Invoke(New Action(AddressOf ShowDB))
            Exit Sub
        End If
        pnlLoading.Visible = False
        ChromeBrowser.Visible = True
    End Sub

    Private Sub tsSave_Click(sender As Object, e As EventArgs) Handles tsSave.Click

    End Sub
End Class
