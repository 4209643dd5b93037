Imports Logic.NET.Global

Namespace Logic.NET.LogicCommDll

    ''' <summary>The globals handed to every library class: the session and the user's rights.</summary>
    Public Class ClassGlobalBase
        Public Property ClsLogicGlobal As ClassLogicGlobal
        Public Property ClsAccessRights As ClassAccessRights
    End Class

End Namespace
