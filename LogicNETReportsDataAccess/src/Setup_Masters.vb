''' <summary>
''' Maps the Setup_Masters table for the report query builder under a caller-chosen alias, exposing
''' Mst_Name and Mst_Type as text fields and Code and Entry_Type as integer fields; the sales report
''' joins Code to CC_Code and shows Mst_Name as the payment mode.
''' </summary>
Public Class Setup_Masters
        Inherits ReportTableInfo

        Public Property Mst_Name As ReportFieldInfo
        Public Property Code As ReportFieldInfo
        Public Property Mst_Type As ReportFieldInfo
        Public Property Entry_Type As ReportFieldInfo
        Public Sub New(ByVal TableAlias As String, ByVal QueryBuilder As ReportQueryBuilder)
            MyBase.New("Setup_Masters", TableAlias, QueryBuilder)

            Mst_Name = New ReportFieldInfo(Me, "Mst_Name", GetType(String))
            Code = New ReportFieldInfo(Me, "Code", GetType(Int32))
            Mst_Type = New ReportFieldInfo(Me, "Mst_Type", GetType(String))
            Entry_Type = New ReportFieldInfo(Me, "Entry_Type", GetType(Int32))

        End Sub
End Class
