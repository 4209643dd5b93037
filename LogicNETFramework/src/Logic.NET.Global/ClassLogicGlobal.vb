Imports LogicADONET

Namespace Logic.NET.Global

    ''' <summary>The logged-in user's session: who, where, which period, and the open databases.</summary>
    Public Class ClassLogicGlobal
        Public Property User_Code As Integer
        Public Property IsSupervisorUser As Boolean
        Public Property Cod_Sh As String
        Public Property Cod_SoftwarePackage As String
        Public Property Cod_BranchCode As Integer
        Public Property Cod_BranchName As String
        ''' <summary>Both years of the financial year, e.g. "20262027"; also the suffix of the year-split tables.</summary>
        Public Property Financial_Year As String
        Public Property Cod_Dt1 As Date
        Public Property Cod_Dt2 As Date
        Public Property InstallPath As String
        Public Property Retails_dir As String
        Public Property PropLogicDB As LogicDataConnection
        Public Property PropLogicDBNET As LogicDataConnection
        Public Property PropCompanyInfo As LogicDataConnection
        Public Property PropClsCompanyDetails As New ClassCompanyDetails
        Public Property ClsRDPUserSettings As New ClassRDPUserSettings
    End Class

    Public Class ClassCompanyDetails
        Public Property CompanyName As String
    End Class

    ''' <summary>Whether the user works over Remote Desktop, where the program limits what it offers.</summary>
    Public Class ClassRDPUserSettings
        Public Property SystemUnderRDPMode As Boolean
    End Class

End Namespace
