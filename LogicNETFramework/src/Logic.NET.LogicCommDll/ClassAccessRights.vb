Imports Logic.NET.Global

Namespace Logic.NET.LogicCommDll

    ''' <summary>The logged-in user's rights, as User_Access_Rights in the company database holds them.</summary>
    Public Class ClassAccessRights
        Public Enum Access_Rights
            Team_Allocation
            DashBoard_EI_Files_Flder
        End Enum

        Private ReadOnly ClsLogicGlobal As ClassLogicGlobal

        Public Sub New(ByVal ClsLogicGlobal As ClassLogicGlobal)
            Me.ClsLogicGlobal = ClsLogicGlobal
        End Sub

        ''' <summary>The right's stored value: "1" when granted. A supervisor holds every right.</summary>
        Public Function GetAccessSQL(ByVal Right As Access_Rights) As String
            If ClsLogicGlobal.IsSupervisorUser Then Return "1"
            Return ClsLogicGlobal.PropCompanyInfo.ExecuteScaler("SELECT Access_Value FROM User_Access_Rights WHERE User_Code = @p0 AND Access_Right = @p1", ClsLogicGlobal.User_Code, Right.ToString) & ""
        End Function
    End Class

End Namespace
