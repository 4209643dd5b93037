' Maps the Agents_Brokers table for report queries, exposing its Integer Code and String
' Agent_Name columns as ReportFieldInfo objects bound to this instance and alias.
Imports System
Imports Logic.NET.Reports.FrameworkBase


Public Class Agents_Brokers
    Inherits ReportTableInfo

    Public Sub New(ByVal TableAlias As String, ByVal QueryBuilder As ReportQueryBuilder)
        MyBase.New("Agents_Brokers", TableAlias, QueryBuilder)
        Code = New ReportFieldInfo(Me, "Code", GetType(Integer))
        Agent_Name = New ReportFieldInfo(Me, "Agent_Name", GetType(String))
    End Sub

    Public Property Code() As ReportFieldInfo

    Public Property Agent_Name() As ReportFieldInfo

End Class
