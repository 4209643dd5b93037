' Starts the dashboard module and hosts its forms. Initialize opens the shared connections,
' prepares the report config initializer and picks a folder for EI files, creating it and its
' LogicTrf subfolder. RunProgram creates or re-shows a single MDI host; its side menu feeds
' MenuClickHandler, which turns a menu row's class name and report code into a viewer form built
' by ClassDashboardReportManager. When a new host is created, ClassDashboardFormsManager is
' installed as the global form factory and maps wrapper names to settings or viewer forms. Closing
' the host exits the application, and disposing closes the host and releases the shared resources.
Imports Logic.NET.GlobalClasses
Imports Logic.NET.Win.Base
Imports System.Windows.Forms
Imports Logic.NET.UI.Forms.Base
Imports Logic.NET.Shared
Imports Logic.NET.LogicCommDll.ClassAccessRights
Imports Logic.NET.UI.Reports.ConfigForms
Imports System.IO
Imports Logic.NET.ReportGrid
Imports Logic.Reports.Classes
Imports Logic.NET.UI.Controls
Imports Logic.NET.UI.WinControls
Public Class ClassDashboard
    Implements IDisposable
    ''' <summary>
    ''' Set by Initialize to either the Retails_dir path plus a Cod_Sh subfolder or to "C:", so
    ''' Initialize must run before this is read.
    ''' </summary>
    Public glbFolderForEIFiles As String

    Private ClsRepConfigFormsInitalize As ClassIntialize
    ''' <summary>
    ''' Declared WithEvents so the FormClosed and Shown handlers below attach to whichever host
    ''' instance is current.
    ''' </summary>
    Private WithEvents _MdiContainer As MdiForm
    Private ClsObjReport As ClassDashboardReportManager
#Region "Initalize MDI Form"

    ''' <summary>
    ''' A host is created only when none exists or the last one was disposed, so repeated calls
    ''' reuse one window and its handlers are attached once per new host; Show runs on every call
    ''' and brings an existing host forward.
    ''' </summary>
    Private Sub InitalizeMDIForm()
        If (_MdiContainer Is Nothing OrElse _MdiContainer.IsDisposed) Then
            _MdiContainer = New MdiForm()
            ' Replaces the global form factory, so LogicFormWrapper resolves form names through
            ' ClassDashboardFormsManager from here on.
            LogicFormWrapper.FormsManager = New ClassDashboardFormsManager
            _MdiContainer.PropMenuType = MdiForm.MenuTypeEnum.SideMenuStrip
            _MdiContainer.PropAutoCloseMDI = True
            AddHandler _MdiContainer.MenuItemClicked, AddressOf MenuClickHandler
            AddHandler _MdiContainer.MenuLoadComplete, AddressOf MenuLoadCompleteHandler
        End If
        _MdiContainer.Show()
    End Sub

    Private Sub MenuClickHandler(ByVal dtRowView As DataRowView)
        If dtRowView Is Nothing Then Return
        ' Appending "" turns a DBNull class name into an empty string, so rows without a class are
        ' ignored; Rpt_Code is then converted with CInt and must hold a number.
        If Len(Trim(dtRowView.Item("Class_Name") & "")) > 0 Then
            RunProgram(ParaClassName:=CStr(dtRowView.Item("Class_Name")), ParaRptCode:=CInt(dtRowView.Item("Rpt_Code")))
        End If
    End Sub

    ''' <summary>
    ''' The host is ensured first; a name of "mdi" in any letter case only shows the host, while any
    ''' other name builds a viewer through a new report manager.
    ''' </summary>
    Public Sub RunProgram(ByVal ParaClassName As String, Optional ParaRptCode As Integer = 0)
        InitalizeMDIForm()
        Dim UprProgCode As String = ParaClassName.ToUpper
        If UprProgCode = "MDI".ToUpper Then
            InitalizeMDIForm()
        Else
            ClsObjReport = New ClassDashboardReportManager()
            ' The result is handed to ShowForm as it comes, including Nothing when the name maps
            ' to no report class.
            Dim ClsFrmDBviewer As FrmDBViewer = ClsObjReport.GetRepFormObject(ParaProgName:=ParaClassName, ParaRptCode:=ParaRptCode)
            _MdiContainer.ShowForm(ClsFrmDBviewer)
        End If

    End Sub

#End Region

    ''' <summary>
    ''' The field is cleared after disposal, so a repeated call skips the host and only runs
    ''' SharedMethods.Dispose again.
    ''' </summary>
    Public Sub MdiClose()
        If Not _MdiContainer Is Nothing Then
            If Not _MdiContainer.IsDisposed Then _MdiContainer.Dispose()
            _MdiContainer = Nothing
        End If
        SharedMethods.Dispose()
    End Sub
    Public Function GetForm(ByVal ParaClassName As String, Optional ParaRptCode As Integer = 0) As Form

        Return Nothing
    End Function
    Public Sub Initialize()

        ' Connections are opened first because the access-rights query below uses them.
        SharedMethods.OpenConnections()

        If ClsRepConfigFormsInitalize Is Nothing Then
            ClsRepConfigFormsInitalize = New ClassIntialize()
        End If

        ' An access value of "1" selects a folder named by Cod_Sh under Retails_dir, e.g. D:\Data
        ' and 01 give D:\Data\01; any other value falls back to "C:".
        If SharedMethods.ClsAccessRights.GetAccessSQL(Access_Rights.DashBoard_EI_Files_Flder) = "1" Then
            glbFolderForEIFiles = SharedMethods.ClsLOGICGlobal.Retails_dir
            glbFolderForEIFiles = glbFolderForEIFiles & "\" & SharedMethods.ClsLOGICGlobal.Cod_Sh
            If Not Directory.Exists(glbFolderForEIFiles) Then Directory.CreateDirectory(glbFolderForEIFiles)
        Else
            glbFolderForEIFiles = "C:"
        End If
        ' LogicTrf is created in both cases, e.g. C:\LogicTrf for the fallback.
        If Not Directory.Exists(glbFolderForEIFiles & "\LogicTrf") Then Directory.CreateDirectory(glbFolderForEIFiles & "\LogicTrf")
        ClsRepConfigFormsInitalize.PropClsLogicGlobal = SharedMethods.ClsLOGICGlobal
        ClsRepConfigFormsInitalize.PropClsLogicGlobalClasses = SharedMethods.ClsGlobalClasses
    End Sub


#Region "Show Reports"

    Private Sub ShowReports(ByVal ParaClassName As String, Optional ParaRptCode As Integer = 0)

    End Sub

    Private Sub MenuLoadCompleteHandler()

    End Sub

#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Cleanup runs only on the first call, and MdiClose runs only when disposing is True.
        If Not Me.disposedValue Then
            If disposing Then
                MdiClose()
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#Region "MDI form Functions"
    ''' <summary>
    ''' Closing the host window ends the whole application; any exception from Exit is ignored.
    ''' </summary>
    Private Sub _MdiContainer_FormClosed(sender As Object, e As FormClosedEventArgs) Handles _MdiContainer.FormClosed
        Try
            Application.Exit()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Stays set after the first Shown event, so the help form is opened only once per
    ''' ClassDashboard instance.
    ''' </summary>
    Private _frmHelp As frmDbHelp

    Private Sub _MdiContainer_Shown(sender As Object, e As EventArgs) Handles _MdiContainer.Shown

        If _frmHelp Is Nothing Then
            _frmHelp = New frmDbHelp()
            _MdiContainer.ShowForm(_frmHelp)
        End If
    End Sub
#End Region
End Class
Public Class ClassDashboardReportManager
    Public Sub OpenReport(ByVal ParaProgName As String, Optional ParaRptCode As Integer = 0)

    End Sub
    ''' <summary>
    ''' Uppercases the name, looks up its report class and wraps it in a new viewer; returns Nothing
    ''' when the lookup yields Nothing.
    ''' </summary>
    Public Function GetRepFormObject(ByVal ParaProgName As String, Optional ParaRptCode As Integer = 0) As FrmDBViewer
        Dim uprProgName As String = UCase(ParaProgName)
        ' The flag is set on the shared lookup before every request and is left set afterward.
        SharedMethods.ClsGlobalClasses.ClsGetReportClasses.AlwaysCreateNewInstance = True
        Dim ClsRep As ILogicReport = CType(SharedMethods.ClsGlobalClasses.ClsGetReportClasses.GetReportClass(uprProgName), ILogicReport)
        If ClsRep Is Nothing Then Return Nothing
        Dim ClsFrmDBviewer As New FrmDBViewer()

        With ClsFrmDBviewer
            ClsFrmDBviewer.PropRptCode = ParaRptCode
            .PropClass = ClsRep
            ' The toolbar is updated only after the report is attached to the viewer.
            ClsRep.UpdateToolBar()
            If .CanFocus Then .Focus()
        End With

        Return ClsFrmDBviewer
    End Function
End Class
Public Class ClassDashboardFormsManager
    Implements IDisposable
    ''' <summary>
    ''' Compares the wrapper's Name case-insensitively: "ClassUIDBSettings" gives a settings form
    ''' and "ClassUIDBViewer" gives a viewer, both built around the wrapper; any other name yields
    ''' Nothing.
    ''' </summary>
    Public Function GetForm(ByVal f As LogicFormWrapper) As Form
        Dim uprProgName As String = UCase(f.Name)
        If uprProgName = "ClassUIDBSettings".ToUpper Then
            Dim frmDBSettings As New FrmDBSettings(f)
            Return frmDBSettings
        ElseIf uprProgName = "ClassUIDBViewer".ToUpper Then
            Dim frmDBViewer As New FrmDBViewer(f)
            Return frmDBViewer
        End If
        Return Nothing
    End Function
#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub


    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
    End Sub
#End Region
End Class
