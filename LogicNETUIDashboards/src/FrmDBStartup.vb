' Shows a centred loading panel, then once the form is first shown starts a worker thread that has
' ClassLoadDBOnStartup gather dashboard files, from DtData when it is set or from its own startup
' list otherwise. The loader's status and completion events arrive on that worker thread and are
' passed to the UI thread through Invoke before any control is touched. ShowDashboards docks one
' viewer per file that has a path, and each viewer's Loaded event counts VarObjectsToLoad down.
' When the count reaches zero the form is shown maximized and brought to the front.
Imports Logic.NET.Shared
Imports Logic.NET.UI.Wrapper.Dashboards
Imports WeifenLuo.WinFormsUI.Docking

Public Class FrmDBStartup


    Private WithEvents clsLoadOnStartup As ClassLoadDBOnStartup
    Private WithEvents ChromeBrowser As CefSharp.WinForms.ChromiumWebBrowser

    Public Property DtData As DataTable

    ''' <summary>
    ''' Number of docked viewers that have not yet raised Loaded; set in ShowDashboards and
    ''' decremented in _Loaded.
    ''' </summary>
    Dim VarObjectsToLoad As Integer


    Private Sub FrmLoadOnStartup_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        clsLoadOnStartup = Nothing
        ChromeBrowser = Nothing
    End Sub

    Private Sub FrmLoadOnStartup_Load(sender As Object, e As EventArgs) Handles Me.Load

        PnlMain.Visible = False
        pnlLoadingMain.Visible = True
        SetLoadingPanel()

        Text = "Dashboard : " & DateTime.Now.Date.ToString("dd/MM/yyyy")
        PnlMain.Theme = New VS2012LightTheme
    End Sub

    Private Sub SetLoadingPanel()
        ' Centres the panel. For a form 800 wide and a panel 200 wide, Left is (800 - 200) / 2 =
        ' 300. The division gives a Double that is converted to Integer on assignment.
        pnlLoading.Left = (Width - pnlLoading.Width) / 2
        pnlLoading.Top = (Height - pnlLoading.Height) / 2
        pnlLoading.Visible = True
        ' Pumps messages so the panel is painted before the caller goes on to longer work.
        Application.DoEvents()
    End Sub


    'Start loading the DB files
    Private Sub LoadBrowser()
        Try
            Application.DoEvents()

            ' The loader is created on the UI thread but its work runs on the thread below, so its
            ' events are raised there. That is why the handlers re-invoke themselves on the UI
            ' thread.
            clsLoadOnStartup = New ClassLoadDBOnStartup(SharedMethods.ClsGlobalBaseShared)

            Dim oThread As New Threading.Thread(Sub()

                                                    Try
                                                        If Not DtData Is Nothing Then
                                                            clsLoadOnStartup.GetDBFiles(DtData)
                                                        Else
                                                            clsLoadOnStartup.GetObjectsToLoadOnStartup()
                                                        End If
                                                    Catch exThread As Exception
                                                        ' A failure on the worker thread is shown through
                                                        ' the UI thread instead of ending the thread
                                                        ' unhandled.
                                                        Invoke(New Action(Sub() SharedMethods.DisplayError(exThread)))
                                                    End Try

                                                End Sub)

            oThread.Start()
        Catch ex As Exception
            SharedMethods.DisplayError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loading starts on Shown rather than Load, so the loading panel set up in Load is already on
    ''' screen.
    ''' </summary>
    Private Sub FrmDBStartup_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        LoadBrowser()
    End Sub

    Private Sub clsLoadOnStartup_StatusChanged(Status As String) Handles clsLoadOnStartup.StatusChanged
        StatusChanged(Status)
    End Sub

    Private Sub StatusChanged(ParaStatus As String)
        If InvokeRequired Then
            Invoke(New Action(Of String)(AddressOf StatusChanged), ParaStatus)
            Exit Sub
        End If

        lblStatus.Text = ParaStatus
        Application.DoEvents()
    End Sub

    Private Sub FrmDBStartup_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        'On resize if loading panel is visible then reset location property
        If pnlLoading.Visible = True Then
            SetLoadingPanel()
        End If
    End Sub

    Private Sub clsLoadOnStartup_DashboardsDataGenerated() Handles clsLoadOnStartup.DashboardsDataGenerated
        ShowDashboards()
    End Sub


    Private Sub ShowDashboards()
        If InvokeRequired Then
            Invoke(New Action(AddressOf ShowDashboards))
            Exit Sub
        End If

        Try

            pnlLoadingMain.Visible = False
            Dim VarCounter As Integer = 0

            Dim VarLstDBObjects = clsLoadOnStartup.LstFile
            PnlMain.Visible = True

            ' Entries with an empty path are left out of the count, matching the skip in the loop
            ' below, so the countdown ends only after every docked viewer has reported. If no
            ' entry has a path the count is 0 and nothing calls _Loaded.
            VarObjectsToLoad = VarLstDBObjects.Where(Function(f) Not String.IsNullOrEmpty(f.Path)).Count

            For Each FileInfo In VarLstDBObjects

                If String.IsNullOrEmpty(FileInfo.Path) Then
                    GoTo NextLine
                End If

                Application.DoEvents()

                'Report viewer
                Dim FrmRepViewer As New FrmDBStartupViewer

                ' The handler is attached before the viewer is docked.
                AddHandler FrmRepViewer.Loaded, AddressOf _Loaded

                FrmRepViewer.FileName = FileInfo.Path
                FrmRepViewer.Text = FileInfo.Rpt_Name

                PnlMain.DockForm(FrmRepViewer, Logic.NET.UI.DockPanel.enumDockState.Document, False)
NextLine:

            Next

        Catch ex As Exception
            SharedMethods.DisplayError(ex)
        End Try

    End Sub

    Private Sub _Loaded()
        If InvokeRequired Then
            Invoke(New Action(AddressOf _Loaded))
            Exit Sub
        End If

        ' With 3 viewers the count goes 3, 2, 1, 0, and the form is revealed on the third call.
        VarObjectsToLoad -= 1

        If VarObjectsToLoad <= 0 Then
            Show()
            WindowState = FormWindowState.Maximized
            BringToFront()
        End If
    End Sub

    Private Sub StartShowDBTimer()
        If InvokeRequired Then
            Invoke(New Action(AddressOf StartShowDBTimer))
            Exit Sub
        End If

    End Sub


    Dim VarDone As Boolean = False

    Private Sub tmrShow_Tick(sender As Object, e As EventArgs) Handles tmrShow.Tick
        ' Ticks return at once until VarDone is True. The timer then stops itself before calling
        ' ShowDashboards, so the viewers are docked only once from here.
        If Not VarDone Then
            Exit Sub
        End If

        tmrShow.Stop()

        ShowDashboards()
    End Sub

    Private Sub clsLoadOnStartup_GetReportClassObject(ParaName As String, DbViewer As ClassUIDBViewer) Handles clsLoadOnStartup.GetReportClassObject
        ' The flag is set before the lookup, and the class it returns is stored on the viewer
        ' object that the loader passed in the event.
        SharedMethods.ClsGlobalClasses.ClsGetReportClasses.AlwaysCreateNewInstance = True
        DbViewer.PropClass = SharedMethods.ClsGlobalClasses.ClsGetReportClasses.GetReportClass(ParaName)
    End Sub

    Private Sub btnHide_Click(sender As Object, e As EventArgs) Handles btnHide.Click
        ' Minimizes instead of closing, so loading and the viewers carry on.
        WindowState = FormWindowState.Minimized
    End Sub
End Class
