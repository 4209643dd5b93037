' Describes the Accounts table to the report framework. The constructor hands the table name, the
' caller's alias and the query builder to ReportTableInfo. It then builds one ReportFieldInfo per
' column, each tied to this instance through Me and given its column name and CLR type. Report
' code reaches columns through these properties.
Imports System
Imports Logic.NET.Reports.FrameworkBase


Public Class Accounts
    Inherits ReportTableInfo

    Public Sub New(ByVal TableAlias As String, ByVal QueryBuilder As ReportQueryBuilder)
        MyBase.New("Accounts", TableAlias, QueryBuilder)
        act_name = New ReportFieldInfo(Me, "act_name", GetType(String))
        act_type = New ReportFieldInfo(Me, "act_type", GetType(String))
        act_code = New ReportFieldInfo(Me, "act_code", GetType(Integer))
        agent_code = New ReportFieldInfo(Me, "agent_code", GetType(Integer))
        Grp_Code1 = New ReportFieldInfo(Me, "Grp_Code1", GetType(Integer))
        Grp_Code2 = New ReportFieldInfo(Me, "Grp_Code2", GetType(Integer))
        Grp_Code3 = New ReportFieldInfo(Me, "Grp_Code3", GetType(Integer))
        ' User_Code is typed String, unlike the Integer Grp_Code columns on either side of it.
        User_Code = New ReportFieldInfo(Me, "User_Code", GetType(String))
        Grp_Code4 = New ReportFieldInfo(Me, "Grp_Code4", GetType(Integer))
        Grp_Code5 = New ReportFieldInfo(Me, "Grp_Code5", GetType(Integer))
        Grp_Code6 = New ReportFieldInfo(Me, "Grp_Code6", GetType(Integer))
        Grp_Code7 = New ReportFieldInfo(Me, "Grp_Code7", GetType(Integer))
        Grp_Code8 = New ReportFieldInfo(Me, "Grp_Code8", GetType(Integer))
    End Sub

    ''' <summary>
    ''' These auto-implemented properties have public setters, and the constructor fills them. The
    ''' mapped column comes from the string argument, so renaming a property leaves its column
    ''' unchanged.
    ''' </summary>
    Public Property act_name() As ReportFieldInfo

    Public Property act_type() As ReportFieldInfo

    Public Property act_code() As ReportFieldInfo

    Public Property agent_code() As ReportFieldInfo

    Public Property Grp_Code1() As ReportFieldInfo

    Public Property Grp_Code2() As ReportFieldInfo

    Public Property Grp_Code3() As ReportFieldInfo

    Public Property User_Code() As ReportFieldInfo

    Public Property Grp_Code4() As ReportFieldInfo

    Public Property Grp_Code5() As ReportFieldInfo

    Public Property Grp_Code6() As ReportFieldInfo

    Public Property Grp_Code7() As ReportFieldInfo

    Public Property Grp_Code8() As ReportFieldInfo

End Class
