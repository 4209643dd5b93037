Imports Logic.NET.LogicCommDll
Imports Logic.NET.Win.Base
Imports Logic.NET.ReportGrid
Imports LogicADONET

Public Class ClassLoadDBOnStartup
    Implements IDisposable

    Private ClsGlobalBase As ClassGlobalBase
    Private _FrmDBViewer As ClassUIDBViewer
    Private VarTableName As String
    Private VarSilentMode As Boolean

    Public Sub New(ByVal ClsGlobalBase As ClassGlobalBase)
        Me.ClsGlobalBase = ClsGlobalBase
    End Sub
    Public Event StatusChanged(ByVal Status As String)
    Public Event DashboardsDataGenerated()
    Public Event GetReportClassObject(ByVal ParaName As String, ByVal DbViewer As ClassUIDBViewer)
    Public Property LstFile() As List(Of DBObjectInfo)
    Public Function GetDashboardReportDetails() As DataTable
        Dim ClsTempLogicDataSet As LogicDataSet
        ClsTempLogicDataSet = New LogicDataSet

        Try
            VarTableName = GetMenuTable()
            Dim AllocatedRptCodes As String = GetAllocatedRptCodesFromMyReps()
            Dim AllocatedRptCodesTemplate As String = GetAllocatedRptCodesFromScheduleTemplates()
            Dim VarQuery As New Text.StringBuilder
            VarQuery.AppendLine("SELECT RPT.Rpt_Name, RPT.Rpt_Code, RPT.Rpt_Category FROM Rpt_Cfg  As RPT WITH (NOLOCK) , QV_Rpt_Access As DB WITH(NOLOCK) WHERE DB.ReportCode = RPT.Rpt_Code AND DB.UserCode = " & ClsGlobalBase.ClsLogicGlobal.User_Code)
            If Trim(AllocatedRptCodes) <> "" Then VarQuery.AppendLine(" AND RPT.Rpt_Code In(" & AllocatedRptCodes & ")")
            If Trim(AllocatedRptCodesTemplate).Length > 0 Then VarQuery.AppendLine(" AND RPT.Rpt_Code In(" & AllocatedRptCodesTemplate & ")")
            VarQuery.AppendLine(" ORDER BY RPT.Rpt_Name")
            ClsTempLogicDataSet.OpenRecordset(VarQuery.ToString, ClsGlobalBase.ClsLogicGlobal.PropLogicDB)
            Return ClsTempLogicDataSet.DTTable.Copy
        Catch ex As Exception
            Throw ex
        Finally
            ClsTempLogicDataSet.CloseRecordset()
            ClsTempLogicDataSet = Nothing
        End Try
    End Function
    Public Function GetStartupDBDetails() As DataTable
        Dim ClsTempLogicDataSet As LogicDataSet
        ClsTempLogicDataSet = New LogicDataSet

        Try
            VarTableName = GetMenuTable()
            Dim AllocatedRptCodes As String = GetAllocatedRptCodesFromMyReps()
            Dim AllocatedRptCodesTemplate As String = GetAllocatedRptCodesFromScheduleTemplates()
            Dim VarQuery As New Text.StringBuilder
            VarQuery.AppendLine("SELECT RPT.Rpt_Name, RPT.Rpt_Code, RPT.Rpt_Category, DB.Load_Chart_On_Startup,DB.Load_Pivot_On_Startup FROM Rpt_Cfg  As RPT WITH (NOLOCK) , QV_Rpt_Access As DB WHERE DB.ReportCode = RPT.Rpt_Code AND (DB.Load_Chart_On_Startup = True OR DB.Load_Pivot_On_Startup = True ) AND DB.UserCode = " & ClsGlobalBase.ClsLogicGlobal.User_Code)
            If Trim(AllocatedRptCodes) <> "" Then VarQuery.AppendLine(" AND RPT.Rpt_Code In(" & AllocatedRptCodes & ")")
            If Trim(AllocatedRptCodesTemplate).Length > 0 Then VarQuery.AppendLine(" AND RPT.Rpt_Code In(" & AllocatedRptCodesTemplate & ")")
            VarQuery.AppendLine(" ORDER BY RPT.Rpt_Name")
            ClsTempLogicDataSet.OpenRecordset(VarQuery.ToString, ClsGlobalBase.ClsLogicGlobal.PropLogicDB)
            Return ClsTempLogicDataSet.DTTable.Copy
        Catch ex As Exception
            Throw ex
        Finally
            ClsTempLogicDataSet.CloseRecordset()
            ClsTempLogicDataSet = Nothing
        End Try
    End Function
    Public Function GetDBFiles(ByVal DtData As DataTable) As List(Of DBObjectInfo)
        Dim ClsTempLogicDataSet As LogicDataSet
        ClsTempLogicDataSet = New LogicDataSet
        LstFile = New List(Of DBObjectInfo)

        Try
            VarTableName = GetMenuTable()
            LstFile = GetFiles(DtData)
        Catch ex As Exception
            Throw ex
        Finally
            ClsTempLogicDataSet.CloseRecordset()
            ClsTempLogicDataSet = Nothing
        End Try
        Return LstFile
    End Function
    Public Function GetObjectsToLoadOnStartup() As List(Of DBObjectInfo)

        Dim ClsTempLogicDataSet As LogicDataSet
        ClsTempLogicDataSet = New LogicDataSet
        LstFile = New List(Of DBObjectInfo)
        Try
            VarTableName = GetMenuTable()
            Dim AllocatedRptCodes As String = GetAllocatedRptCodesFromMyReps()
            Dim AllocatedRptCodesTemplate As String = GetAllocatedRptCodesFromScheduleTemplates()
            Dim VarQuery As New Text.StringBuilder
            VarQuery.AppendLine("SELECT RPT.Rpt_Name, RPT.Rpt_Code, RPT.Rpt_Category, DB.Load_Chart_On_Startup,DB.Load_Pivot_On_Startup FROM Rpt_Cfg  As RPT WITH (NOLOCK) , QV_Rpt_Access As DB WHERE DB.ReportCode = RPT.Rpt_Code AND (DB.Load_Chart_On_Startup = True OR DB.Load_Pivot_On_Startup = True ) AND DB.UserCode = " & ClsGlobalBase.ClsLogicGlobal.User_Code)
            If Trim(AllocatedRptCodes) <> "" Then VarQuery.AppendLine(" And RPT.Rpt_Code In(" & AllocatedRptCodes & ")")
            If Trim(AllocatedRptCodesTemplate).Length > 0 Then VarQuery.AppendLine(" And RPT.Rpt_Code In(" & AllocatedRptCodesTemplate & ")")
            VarQuery.AppendLine(" ORDER BY RPT.Rpt_Name")
            ClsTempLogicDataSet.OpenRecordset(VarQuery.ToString, ClsGlobalBase.ClsLogicGlobal.PropLogicDB)

            LstFile = GetFiles(ClsTempLogicDataSet.DTTable)
            Return LstFile
        Catch ex As Exception
            Throw ex
        Finally
            ClsTempLogicDataSet.CloseRecordset()
            ClsTempLogicDataSet = Nothing
        End Try
    End Function
    Public Function GetUserGroupCode() As Int32
        Return Val(ClsGlobalBase.ClsLogicGlobal.PropCompanyInfo.ExecuteScaler("Select Group_Code From User_Det  WHERE User_Code=" & ClsGlobalBase.ClsLogicGlobal.User_Code) & "")
    End Function
    Private Function GetAllocatedRptCodesFromMyReps() As String
        Dim ClsTempLogicDataSet As LogicDataSet
        ClsTempLogicDataSet = New LogicDataSet

        Dim VarQuery As String
        Dim VarReportCodes As String = ""
        Dim VarRptCodes As String = ""
        If ClsGlobalBase.ClsLogicGlobal.User_Code = 1 Or ClsGlobalBase.ClsLogicGlobal.IsSupervisorUser Then
            Return VarReportCodes
        End If
        If Not ClsGlobalBase.ClsAccessRights.GetAccessSQL(ClassAccessRights.Access_Rights.Team_Allocation) = "1" Then
            GoTo EndRoutin
        End If
        Dim VarLinkLvlCodes As String = ""
        Dim UserAccArr() As String
        Dim UserGroupCode As Int32 = GetUserGroupCode()

        Dim VarMenuType As String = ""

        VarReportCodes = "-1"
        VarLinkLvlCodes = ""
        VarQuery = "SELECT * FROM Rpt_MyReps WITH (NOLOCK)  WHERE Rpt_Type='RPT' and Menu_P_Code=0 "
        If UserGroupCode > 0 Then VarQuery += " and Code_Type='GRP' "
        ClsTempLogicDataSet.OpenRecordset(VarQuery, ClsGlobalBase.ClsLogicGlobal.PropLogicDBNET)
        If ClsTempLogicDataSet.RecordCount = 0 Then GoTo EndRoutin
        ClsTempLogicDataSet.MoveLast()
        ClsTempLogicDataSet.MoveFirst()
        Do While Not ClsTempLogicDataSet.EOF
            VarMenuType = Trim(ClsTempLogicDataSet.GetFieldValue("User_Rights") & "")
            If Len(Trim(VarMenuType)) > 0 Then
                If Trim(VarMenuType) = "ALL" Then
                    If Trim(VarLinkLvlCodes) <> "" Then VarLinkLvlCodes = VarLinkLvlCodes & ","
                    VarLinkLvlCodes = VarLinkLvlCodes & ClsTempLogicDataSet.GetFieldValue("Code")
                Else
                    UserAccArr = Split(VarMenuType, ",")
                    Dim TempCnt As Integer
                    For TempCnt = 0 To UBound(UserAccArr)
                        If UserGroupCode > 0 Then
                            If Val(UserAccArr(TempCnt)) = UserGroupCode Then
                                If Trim(VarLinkLvlCodes) <> "" Then VarLinkLvlCodes = VarLinkLvlCodes & ","
                                VarLinkLvlCodes = VarLinkLvlCodes & ClsTempLogicDataSet.GetFieldValue("Code")
                            End If
                        Else
                            If Val(UserAccArr(TempCnt)) = ClsGlobalBase.ClsLogicGlobal.User_Code Then
                                If Trim(VarLinkLvlCodes) <> "" Then VarLinkLvlCodes = VarLinkLvlCodes & ","
                                VarLinkLvlCodes = VarLinkLvlCodes & ClsTempLogicDataSet.GetFieldValue("Code")
                            End If
                        End If
                    Next
                End If
            End If
            ClsTempLogicDataSet.MoveNext()
        Loop

        VarRptCodes = ""
        If Trim(VarLinkLvlCodes) = "" Then
            GoTo EndRoutin
        End If
        ClsTempLogicDataSet.OpenRecordset("SELECT RPT.Rpt_Code FROM Rpt_MyReps As M_REP  WITH (NOLOCK) , Rpt_Cfg As RPT   WITH (NOLOCK) WHERE RPT.Rpt_Code=M_REP.Rpt_Code AND M_REP.Rpt_Type='RPT' and M_REP.Link_Lvl_Code In(" & VarLinkLvlCodes & ")  ", ClsGlobalBase.ClsLogicGlobal.PropLogicDBNET)
        If ClsTempLogicDataSet.RecordCount <> 0 Then
            ClsTempLogicDataSet.MoveLast()
            ClsTempLogicDataSet.MoveFirst()
            While Not ClsTempLogicDataSet.EOF
                If Trim(VarRptCodes) <> "" Then VarRptCodes = VarRptCodes & ","
                VarRptCodes = VarRptCodes & ClsTempLogicDataSet.GetFieldValue("Rpt_Code")
                ClsTempLogicDataSet.MoveNext()
            End While
        End If
        If Len(Trim(VarRptCodes)) = 0 Then
            VarRptCodes = "-1"
        End If
        VarReportCodes = VarRptCodes
EndRoutin:
        Return VarReportCodes
    End Function
    Private Function GetAllocatedRptCodesFromScheduleTemplates() As String
        Dim ClsTempLogicDataSet As LogicDataSet = New LogicDataSet
        Dim VarQuery As String = ""
        Dim VarRptCodes As String = ""

        Dim RptSchGroups As New Dictionary(Of Integer, String)

        VarQuery = " select RTM.Rpt_Config_Code,RTM.Rpt_Sch_Settings from RptConfig_Template_Links As RTM  WITH (NOLOCK) ,RptUser_Template_Links As RTL  WITH (NOLOCK)  WHERE RTM.Rpt_Template_Code=RTL.Rpt_Template_Code and RTL.User_Code=" & ClsGlobalBase.ClsLogicGlobal.User_Code
        ClsTempLogicDataSet.OpenRecordset(VarQuery, ClsGlobalBase.ClsLogicGlobal.PropLogicDB)
        If ClsTempLogicDataSet.RecordCount = 0 Then Return VarRptCodes


        While Not ClsTempLogicDataSet.EOF
            If Trim(VarRptCodes).Length > 0 Then VarRptCodes = VarRptCodes & ","
            VarRptCodes = VarRptCodes & Val(ClsTempLogicDataSet.GetFieldValue("Rpt_Config_Code") & "")
            If Not RptSchGroups.ContainsKey(Val(ClsTempLogicDataSet.GetFieldValue("Rpt_Config_Code") & "")) Then
                RptSchGroups.Add(Val(ClsTempLogicDataSet.GetFieldValue("Rpt_Config_Code") & ""), ClsTempLogicDataSet.GetFieldValue("Rpt_Sch_Settings") & "")
            End If


            ClsTempLogicDataSet.MoveNext()
        End While

        Return VarRptCodes
    End Function

    ''' <summary>
    ''' Getting Files with Pivot and Charts on for Dashboard Page
    ''' </summary>
    Private Function GetFiles(ByVal paraDt As DataTable) As List(Of DBObjectInfo)
        Try
            Dim LstFile As New List(Of DBObjectInfo)
            Dim VarRptClass As String
            For Each DRow In paraDt.Rows
                If CBool(DRow("Load_Chart_On_Startup")) = True Then
                    VarRptClass = GetReportClass(Trim(DRow("Rpt_Category")) & "")
                    If Not String.IsNullOrEmpty(VarRptClass) Then
                        VarRptClass = UCase(VarRptClass)
                        RaiseEvent StatusChanged("Generating..." & DRow("Rpt_Name"))
                        _FrmDBViewer = New ClassUIDBViewer(ClsGlobalBase)
                        RaiseEvent GetReportClassObject(VarRptClass, _FrmDBViewer)
                        Dim VarLogicRptClass As ILogicReport = _FrmDBViewer.PropClass
                        _FrmDBViewer.PropRptCode = Val(DRow("Rpt_Code") & "")
                        _FrmDBViewer.PropClass = VarLogicRptClass
                        VarLogicRptClass.UpdateToolBar()
                        If _FrmDBViewer.CanFocus Then _FrmDBViewer.Focus()
                        _FrmDBViewer.PropLoadOnStartup = True
                        _FrmDBViewer.Form_Activate(-1)
                        _FrmDBViewer.RaiseFormLoad(New LogicClickEventArgs)
                        _FrmDBViewer.SetDateRange("Chart")
                        _FrmDBViewer.BtnCreate.RaiseClick(New LogicClickEventArgs)
                        _FrmDBViewer.DashboardAdv()
                        Dim ObjDB As New DBObjectInfo
                        ObjDB.Path = _FrmDBViewer.PropHtmlFilePath
                        ObjDB.Type = "Chart"
                        ObjDB.Rpt_Name = Trim(DRow("Rpt_Name") & "")
                        LstFile.Add(ObjDB)
                        _FrmDBViewer = Nothing
                    End If
                End If
                If CBool(DRow("Load_Pivot_On_Startup")) = True Then
                    VarRptClass = GetReportClass(Trim(DRow("Rpt_Category")) & "")
                    If String.IsNullOrEmpty(VarRptClass) Then Continue For
                    VarRptClass = UCase(VarRptClass)
                    _FrmDBViewer = New ClassUIDBViewer(ClsGlobalBase)
                    RaiseEvent GetReportClassObject(VarRptClass, _FrmDBViewer)
                    Dim VarLogicRptClass As ILogicReport = _FrmDBViewer.PropClass
                    _FrmDBViewer.PropRptCode = Val(DRow("Rpt_Code") & "")
                    _FrmDBViewer.PropClass = VarLogicRptClass
                    VarLogicRptClass.UpdateToolBar()
                    _FrmDBViewer.PropLoadOnStartup = True
                    _FrmDBViewer.Form_Activate(-1)
                    _FrmDBViewer.RaiseFormLoad(New LogicClickEventArgs)
                    _FrmDBViewer.SetDateRange("Table")
                    _FrmDBViewer.BtnCreate.RaiseClick(New LogicClickEventArgs)
                    _FrmDBViewer.PivotTable()
                    Dim ObjDB As New DBObjectInfo
                    ObjDB.Path = _FrmDBViewer.PropHtmlFilePath
                    ObjDB.Type = "Pivot"
                    ObjDB.Rpt_Name = Trim(DRow("Rpt_Name") & "")
                    LstFile.Add(ObjDB)
                    _FrmDBViewer = Nothing
                End If
            Next
            Me.LstFile = LstFile
        Catch ex As Exception
            Throw ex
        Finally
            RaiseEvent DashboardsDataGenerated()
        End Try
        Return LstFile
    End Function
    Private Function GetReportClass(ByVal paraRptCategory As String) As String
        Dim StrQuery As String
        Dim StrReturnValue As String = ""
        Dim ClsTempLogicDataSet As LogicDataSet
        ClsTempLogicDataSet = New LogicDataSet

        Try
            StrQuery = "Select Class_Name From " & VarTableName & " Where Prog_Category = 'RPT' AND Rpt_Category in ('" & Replace(paraRptCategory & "", "'", "''") & "')"
            ClsTempLogicDataSet.OpenRecordset(StrQuery, ClsGlobalBase.ClsLogicGlobal.PropCompanyInfo)
            If ClsTempLogicDataSet.RecordCount > 0 Then StrReturnValue = Trim(ClsTempLogicDataSet.GetFieldValue("Class_Name") & "")
        Catch ex As Exception
            Throw ex
        Finally
            ClsTempLogicDataSet.CloseRecordset()
            ClsTempLogicDataSet = Nothing
        End Try
        Return StrReturnValue

    End Function

    Private Function GetMenuTable() As String
        Select Case ClsGlobalBase.ClsLogicGlobal.Cod_SoftwarePackage.ToUpper
            Case "LA"
                Return "Menu_Retails"
            Case "LPH"
                Return "Menu_Ph"
            Case "LFMCG"
                Return "Menu_Fmcg"
            Case "LT"
                Return "Menu_Trade"
            Case "LPOS"
                Return "Menu_POS"
            Case "LACCT"
                Return "Menu_LAcct"
            Case "LB"
                Return "Menu_P"
            Case Else
                Return "Menu_P"
        End Select

    End Function
    Public Function GenerateDashboard(ByVal ClsRep As ILogicReport, ByVal Path As String, ByVal UserCode As Int32) As DBObjectInfo
        Dim reportinfo As New DBObjectInfo

        Try
            _FrmDBViewer = New ClassUIDBViewer(ClsGlobalBase)
            _FrmDBViewer.PropRptCode = ClsRep.Properties.ConfigStrings.RptCode
            _FrmDBViewer.PropClass = ClsRep
            ClsRep.UpdateToolBar()
            _FrmDBViewer.UserCode = UserCode
            _FrmDBViewer.SilentMode = True
            _FrmDBViewer.DashboardAdv(Path, True)
            reportinfo.Path = _FrmDBViewer.PropHtmlFilePath
            reportinfo.Type = "Dashboard"
            reportinfo.Rpt_Name = ClsRep.Properties.ConfigStrings.RptName
            reportinfo.ErrorMessage = ""
            Return reportinfo
        Catch ex As Exception
            reportinfo.ErrorMessage = ex.Message
            GoTo EndRoutin
        End Try
EndRoutin:
        Return reportinfo
    End Function

    Public Function GeneratePivotReport(ByVal ClsRep As ILogicReport, ByVal Path As String, ByVal UserCode As Int32) As DBObjectInfo

        Dim reportinfo As New DBObjectInfo
        Try
            _FrmDBViewer = New ClassUIDBViewer(ClsGlobalBase)
            _FrmDBViewer.PropRptCode = ClsRep.Properties.ConfigStrings.RptCode
            _FrmDBViewer.PropClass = ClsRep
            _FrmDBViewer.UserCode = UserCode
            _FrmDBViewer.PropLoadOnStartup = True
            _FrmDBViewer.SilentMode = True
            _FrmDBViewer.PivotTable(Path, True, False)
            reportinfo.Path = _FrmDBViewer.PropHtmlFilePath
            reportinfo.Type = "Pivot"
            reportinfo.Rpt_Name = ClsRep.Properties.ConfigStrings.RptName
            reportinfo.ErrorMessage = ""
            Return reportinfo
        Catch ex As Exception
            reportinfo.ErrorMessage = ex.Message
            GoTo EndRoutin
        End Try
EndRoutin:
        Return reportinfo
    End Function
    ' To detect redundant calls
    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
    End Sub

    Public Class DBObjectInfo
        Public Property Rpt_Name As String
        Public Property Path As String
        Public Property Type As String
        Public Property ErrorMessage As String
        Public Property classRep As ILogicReport
    End Class
End Class
