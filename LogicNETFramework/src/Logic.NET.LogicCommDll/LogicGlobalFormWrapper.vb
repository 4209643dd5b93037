Imports Logic.NET.Global
Imports Logic.NET.Win.Base
Imports LogicADONET

Namespace Logic.NET.LogicCommDll

    ''' <summary>A form wrapper of the logged-in session: its globals and its main database.</summary>
    Public Class LogicGlobalFormWrapper
        Inherits LogicFormWrapper

        Public Sub New(ByVal ClsGlobalBase As ClassGlobalBase)
            Me.ClsGlobalBase = ClsGlobalBase
        End Sub

        ''' <summary>
        ''' Only the constructor sets this. The two properties below read through it on each access,
        ''' so they follow later changes to its ClsLogicGlobal.
        ''' </summary>
        Public ReadOnly Property ClsGlobalBase As ClassGlobalBase

        Public ReadOnly Property ClsLogicGlobal As ClassLogicGlobal
            Get
                Return ClsGlobalBase.ClsLogicGlobal
            End Get
        End Property

        ''' <summary>
        ''' The session's main database, which OpenConnections opens from the "LogicDb" connection
        ''' string.
        ''' </summary>
        Public ReadOnly Property DbLogicDb As LogicDataConnection
            Get
                Return ClsLogicGlobal.PropLogicDB
            End Get
        End Property
    End Class

End Namespace
