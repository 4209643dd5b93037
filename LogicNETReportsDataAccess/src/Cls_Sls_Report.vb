' Describes two database tables, SL_MPM and Sl_CC_Det, to the report query builder so sales
' reports can select, join and filter their columns. Each constructor passes the real table name,
' a caller-chosen alias and the shared ReportQueryBuilder to the base class, marks the table as
' financial-year based, then creates one typed field descriptor per column, bound to the table
' instance. SalesDashboard is declared with no members.
Imports LogicADONET

#Region "Summay (Shift Total)"


Public Class SL_MPM
    Inherits ReportTableInfo
    Sub New(ByVal TableAlias As String, ByVal QueryBuilder As ReportQueryBuilder)
        MyBase.New("SL_MPM", TableAlias, QueryBuilder)
        ' Set before any field is created, and set the same way in Sl_CC_Det.
        Me.IsFinYearTable = True
        ' Each field descriptor takes Me as owner, so it belongs to this alias; the column name
        ' string and CLR type are given as they stand, Int32 for codes, Double for amounts and
        ' String for bank details.
        Vouch_Code = New ReportFieldInfo(Me, "Vouch_Code", GetType(System.Int32))
        Cash_Amount = New ReportFieldInfo(Me, "Cash_Amount", GetType(System.Double))
        Credit_Amount = New ReportFieldInfo(Me, "Credit_Amount", GetType(System.Double))
        CC_Amount = New ReportFieldInfo(Me, "CC_Amount", GetType(System.Double))
        Cheque_Amount = New ReportFieldInfo(Me, "Cheque_Amount", GetType(System.Double))
        Bank = New ReportFieldInfo(Me, "Bank", GetType(System.String))
        Branch = New ReportFieldInfo(Me, "Branch", GetType(System.String))
        Account_No = New ReportFieldInfo(Me, "Account_No", GetType(System.String))
        Gift_Vouch_Amount = New ReportFieldInfo(Me, "Gift_Vouch_Amount", GetType(System.Double))
        MS_Card_Code = New ReportFieldInfo(Me, "MS_Card_Code", GetType(System.Int32))
        Code = New ReportFieldInfo(Me, "Code", GetType(System.Int32))
    End Sub

    Public Property Vouch_Code As ReportFieldInfo
    Public Property Cash_Amount As ReportFieldInfo
    Public Property Credit_Amount As ReportFieldInfo
    Public Property CC_Amount As ReportFieldInfo
    Public Property Cheque_Amount As ReportFieldInfo
    Public Property Bank As ReportFieldInfo
    Public Property Branch As ReportFieldInfo
    Public Property Account_No As ReportFieldInfo
    Public Property Gift_Vouch_Amount As ReportFieldInfo
    Public Property MS_Card_Code As ReportFieldInfo
    Public Property Code As ReportFieldInfo
End Class

Public Class Sl_CC_Det
    Inherits ReportTableInfo
    Sub New(ByVal TableAlias As String, ByVal QueryBuilder As ReportQueryBuilder)
        MyBase.New("Sl_CC_Det", TableAlias, QueryBuilder)
        Me.IsFinYearTable = True
        ' Vouch_Code and Code are declared here as Int32, the same types they have in SL_MPM.
        MPM_Code = New ReportFieldInfo(Me, "MPM_Code", GetType(System.Int32))
        Vouch_Code = New ReportFieldInfo(Me, "Vouch_Code", GetType(System.Int32))
        Code = New ReportFieldInfo(Me, "Code", GetType(System.Int32))
        CC_No_Code = New ReportFieldInfo(Me, "CC_No_Code", GetType(System.Int32))
        CC_Amount = New ReportFieldInfo(Me, "CC_Amount", GetType(System.Double))
    End Sub

    Public Property MPM_Code As ReportFieldInfo
    Public Property Vouch_Code As ReportFieldInfo
    Public Property Code As ReportFieldInfo
    Public Property CC_No_Code As ReportFieldInfo
    Public Property CC_Amount As ReportFieldInfo

End Class

#End Region

#Region "DashBoard - Feb 10"
Public Class SalesDashboard
End Class
#End Region
