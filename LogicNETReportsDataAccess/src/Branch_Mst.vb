' Maps the Branch_Mst table for report queries; the constructor binds the String Branch_Name and
' Integer Branch_Code columns to this instance under the caller's alias.
Imports System
Imports Logic.NET.Reports.FrameworkBase


Public Class Branch_Mst
    Inherits ReportTableInfo

    Public Sub New(ByVal TableAlias As String, ByVal QueryBuilder As ReportQueryBuilder)
        MyBase.New("Branch_Mst", TableAlias, QueryBuilder)
        Branch_Name = New ReportFieldInfo(Me, "Branch_Name", GetType(String))
        Branch_Code = New ReportFieldInfo(Me, "Branch_Code", GetType(Integer))
    End Sub

    Public Property Branch_Name() As ReportFieldInfo

    Public Property Branch_Code() As ReportFieldInfo

End Class
