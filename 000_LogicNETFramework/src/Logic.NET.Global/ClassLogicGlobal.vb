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
    End Class

End Namespace
