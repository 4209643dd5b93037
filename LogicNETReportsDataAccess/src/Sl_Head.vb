' Describes the Sl_Head table for report queries, like the other table classes. Unlike them, it
' creates its ReportFieldInfo objects inside the constructor after MyBase.New, and it marks the
' table with IsFinYearTable. The properties are plain settable auto-properties, so each holds
' Nothing until the constructor assigns it.
Imports Logic.NET.Rep

Public Class Sl_Head
    Inherits ReportTableInfo

    Public Sub New(ByVal TableAlias As String, ByVal QueryBuilder As ReportQueryBuilder)
        MyBase.New("Sl_Head", TableAlias, QueryBuilder)

        ' The flag is set before any field exists, and it is the only ReportTableInfo setting this
        ' class changes.
        IsFinYearTable = True

        Vouch_Code = New ReportFieldInfo(Me, "Vouch_Code", GetType(Int32))
        Vouch_Num = New ReportFieldInfo(Me, "Vouch_Num", GetType(String))
        Vouch_Date = New ReportFieldInfo(Me, "Vouch_Date", GetType(Date))

        Cust_Code = New ReportFieldInfo(Me, "Cust_Code", GetType(Int32))
        Branch_Code = New ReportFieldInfo(Me, "Branch_Code", GetType(Int32))
        act_code = New ReportFieldInfo(Me, "act_code", GetType(Int32))
        Deleted = New ReportFieldInfo(Me, "Deleted", GetType(Boolean))

        agent_code = New ReportFieldInfo(Me, "agent_code", GetType(Int32))
        Member_Code = New ReportFieldInfo(Me, "Member_Code", GetType(Int32))
        MPM_Code = New ReportFieldInfo(Me, "MPM_Code", GetType(Int32))

        pay_mode = New ReportFieldInfo(Me, "pay_mode", GetType(String))
        gross_amt = New ReportFieldInfo(Me, "gross_amt", GetType(Double))
        net_amt = New ReportFieldInfo(Me, "net_amt", GetType(Double))
    End Sub

    ''' <summary>
    ''' The declaration order here differs from the assignment order in the constructor. A new
    ''' column needs both a property here and an assignment above, or it stays Nothing.
    ''' </summary>
    Public Property Branch_Code() As ReportFieldInfo
    Public Property Vouch_Code() As ReportFieldInfo
    Public Property Vouch_Num() As ReportFieldInfo
    Public Property Vouch_Date() As ReportFieldInfo

    Public Property Cust_Code() As ReportFieldInfo
    Public Property act_code() As ReportFieldInfo
    Public Property Deleted() As ReportFieldInfo


    Public Property agent_code() As ReportFieldInfo
    Public Property Member_Code() As ReportFieldInfo
    Public Property MPM_Code() As ReportFieldInfo


    Public Property pay_mode() As ReportFieldInfo
    Public Property gross_amt() As ReportFieldInfo
    Public Property net_amt() As ReportFieldInfo

End Class
