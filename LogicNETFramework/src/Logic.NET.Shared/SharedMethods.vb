Imports System.Configuration
Imports System.Windows.Forms
Imports Logic.NET.Global
Imports Logic.NET.GlobalClasses
Imports Logic.NET.LogicCommDll
Imports LogicADONET

Namespace Logic.NET.[Shared]

    ''' <summary>
    ''' The session the ERP hands over: OpenConnections opens both databases named in the exe's
    ''' App.config (LogicDb, CompanyInfo) and fills the globals from its appSettings (User_Code,
    ''' Cod_Sh, Cod_SoftwarePackage, Financial_Year, Branch_Code, InstallPath, Retails_dir,
    ''' SystemUnderRDPMode) and from User_Det, Company, Branch_Mst and FinYearList.
    ''' </summary>
    Public Module SharedMethods
        ''' <summary>
        ''' Nothing until OpenCompanyInfo or OpenConnections runs, and again after Dispose.
        ''' DbLogicDb and DbCompanyInfo dereference it, so they fail with NullReferenceException
        ''' until then.
        ''' </summary>
        Public Property ClsLOGICGlobal As ClassLogicGlobal
        ''' <summary>
        ''' This and the two properties below are built together at the end of OpenConnections, and
        ''' all share the one ClsLOGICGlobal.
        ''' </summary>
        Public Property ClsGlobalBaseShared As ClassGlobalBase
        Public Property ClsAccessRights As ClassAccessRights
        Public Property ClsGlobalClasses As ClassGlobalClasses

        Public ReadOnly Property DbLogicDb As LogicDataConnection
            Get
                Return ClsLOGICGlobal.PropLogicDB
            End Get
        End Property

        Public ReadOnly Property DbCompanyInfo As LogicDataConnection
            Get
                Return ClsLOGICGlobal.PropCompanyInfo
            End Get
        End Property

        ''' <summary>
        ''' A missing key gives DefaultValue. A key present with an empty value gives "", not the
        ''' default.
        ''' </summary>
        Private Function Setting(ByVal Key As String, Optional ByVal DefaultValue As String = "") As String
            Return If(ConfigurationManager.AppSettings(Key), DefaultValue)
        End Function

        Private Function Connect(ByVal Name As String) As LogicDataConnection
            ' A name absent from the config leaves Entry as Nothing, and the next line then fails
            ' with NullReferenceException.
            Dim Entry As ConnectionStringSettings = ConfigurationManager.ConnectionStrings(Name)
            Return New LogicDataConnection(Entry.ProviderName, Entry.ConnectionString)
        End Function

        ''' <summary>Opens the company database, once.</summary>
        Public Sub OpenCompanyInfo()
            ' Can run before OpenConnections to reach the company database alone. An existing
            ' global and connection are reused.
            If ClsLOGICGlobal Is Nothing Then ClsLOGICGlobal = New ClassLogicGlobal
            If ClsLOGICGlobal.PropCompanyInfo Is Nothing Then ClsLOGICGlobal.PropCompanyInfo = Connect("CompanyInfo")
        End Sub

        ''' <summary>Opens both databases and fills the globals of the logged-in user, once.</summary>
        Public Sub OpenConnections()
            ' Once LogicDb is open, later calls do nothing, even if the config has changed.
            If ClsLOGICGlobal IsNot Nothing AndAlso ClsLOGICGlobal.PropLogicDB IsNot Nothing Then Exit Sub
            OpenCompanyInfo()
            With ClsLOGICGlobal
                .PropLogicDB = Connect("LogicDb")
                ' PropLogicDBNET receives the same value; no second connection is opened.
                .PropLogicDBNET = .PropLogicDB
                ' A missing key means user 1. An empty or non-numeric value makes CInt throw.
                .User_Code = CInt(Setting("User_Code", "1"))
                .Cod_Sh = Setting("Cod_Sh")
                .Cod_SoftwarePackage = Setting("Cod_SoftwarePackage", "LB")
                .Financial_Year = Setting("Financial_Year")
                .Cod_BranchCode = CInt(Setting("Branch_Code", "0"))
                ' The default is the exe folder with any trailing slash removed.
                .InstallPath = Setting("InstallPath", AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\"c, "/"c))
                ' Defaults to InstallPath, so this line must follow the one above.
                .Retails_dir = Setting("Retails_dir", .InstallPath)
                .ClsRDPUserSettings.SystemUnderRDPMode = CBool(Setting("SystemUnderRDPMode", "False"))
                ' ClassAccessRights.GetAccessSQL answers "1" for every right when this is True.
                .IsSupervisorUser = CBool(.PropCompanyInfo.ExecuteScaler("SELECT Supervisor FROM User_Det WHERE User_Code = @p0", .User_Code))
                ' Appending "" turns a Nothing result into "".
                .PropClsCompanyDetails.CompanyName = .PropCompanyInfo.ExecuteScaler("SELECT Company_Name FROM Company") & ""
                .Cod_BranchName = .PropLogicDB.ExecuteScaler("SELECT Branch_Name FROM Branch_Mst WHERE Branch_Code = @p0", .Cod_BranchCode) & ""
                ' The dates are set only when a FinYearList row matches, taking the first row.
                ' Otherwise Cod_Dt1 and Cod_Dt2 keep their earlier values.
                Dim Year As DataTable = .PropLogicDB.ExecuteQuery("SELECT Date_1, Date_2 FROM FinYearList WHERE Fin_Year = @p0", .Financial_Year)
                If Year.Rows.Count > 0 Then
                    .Cod_Dt1 = CDate(Year.Rows(0)("Date_1"))
                    .Cod_Dt2 = CDate(Year.Rows(0)("Date_2"))
                End If
            End With
            ' ClassAccessRights reads User_Code and IsSupervisorUser from this same object each
            ' time it is called, so it sees any later changes to them.
            ClsAccessRights = New ClassAccessRights(ClsLOGICGlobal)
            ClsGlobalBaseShared = New ClassGlobalBase With {.ClsLogicGlobal = ClsLOGICGlobal, .ClsAccessRights = ClsAccessRights}
            ' The report factory receives this ClassGlobalBase, so report classes built with its
            ' constructor see this session.
            ClsGlobalClasses = New ClassGlobalClasses(ClsGlobalBaseShared)
        End Sub

        Public Sub DisplayError(ByVal ex As Exception)
            MessageBox.Show(ex.Message, "Logic", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        ''' <summary>Closes both databases and forgets the session.</summary>
        Public Sub Dispose()
            ' A second call, or a call before any open, returns at once.
            If ClsLOGICGlobal Is Nothing Then Exit Sub
            If ClsLOGICGlobal.PropLogicDB IsNot Nothing Then ClsLOGICGlobal.PropLogicDB.Dispose()
            If ClsLOGICGlobal.PropCompanyInfo IsNot Nothing Then ClsLOGICGlobal.PropCompanyInfo.Dispose()
            ' After this, the next OpenConnections opens fresh connections. The report-type cache
            ' in ClassGetReportClasses is Shared and is not cleared.
            ClsLOGICGlobal = Nothing
            ClsGlobalBaseShared = Nothing
            ClsAccessRights = Nothing
            ClsGlobalClasses = Nothing
        End Sub
    End Module

End Namespace
