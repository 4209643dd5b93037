''' <summary>
''' Maps the CC_No_Mst table for the report query builder under a caller-chosen alias, exposing its
''' two integer columns CC_Code and CC_No_Code as fields for joins and selections.
''' </summary>
Public Class CC_No_Mst
        Inherits ReportTableInfo

        Public Property CC_Code As ReportFieldInfo
        Public Property CC_No_Code As ReportFieldInfo 
        Public Sub New(ByVal TableAlias As String, ByVal QueryBuilder As ReportQueryBuilder)
            MyBase.New("CC_No_Mst", TableAlias, QueryBuilder)
            CC_Code = New ReportFieldInfo(Me, "CC_Code", GetType(Int32))
            CC_No_Code = New ReportFieldInfo(Me, "CC_No_Code", GetType(Int32))
        End Sub
End Class
