Imports Logic.NET.GlobalClasses
Imports Logic.NET.Global

Namespace Logic.NET.UI.Reports.ConfigForms

    ''' <summary>The globals the report configuration forms work with.</summary>
    Public Class ClassIntialize
        Public Property PropClsLogicGlobal As ClassLogicGlobal
        Public Property PropClsLogicGlobalClasses As ClassGlobalClasses
    End Class

End Namespace
