' Maps the Comm_Calc_Info table for report queries; both Code and Agent_Code are Integer, and the
' column string here is "Agent_Code", cased differently from "agent_code" in Accounts.
Imports System
Imports Logic.NET.Reports.FrameworkBase


Public Class Comm_Calc_Info
    Inherits ReportTableInfo

    Public Sub New(ByVal TableAlias As String, ByVal QueryBuilder As ReportQueryBuilder)
        MyBase.New("Comm_Calc_Info", TableAlias, QueryBuilder)
        Code = New ReportFieldInfo(Me, "Code", GetType(Integer))
        Agent_Code = New ReportFieldInfo(Me, "Agent_Code", GetType(Integer))
    End Sub

    Public Property Code() As ReportFieldInfo

    Public Property Agent_Code() As ReportFieldInfo

End Class
