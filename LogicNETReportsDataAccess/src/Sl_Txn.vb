''' <summary>
''' Describes the Sl_Txn sales line table, which is split by financial year.
''' </summary>
Public Class Sl_Txn
    Inherits ReportTableInfo

    ''' <summary>
    ''' Passes the fixed table name "Sl_Txn", the caller's alias and the query builder to the base
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal TableAlias As String, ByVal QueryBuilder As ReportQueryBuilder)
        MyBase.New("Sl_Txn", TableAlias, QueryBuilder)

        IsFinYearTable = True

        ' Each field is created with this table as its owner and the CLR type of its column; until
        ' the constructor runs, every property below is Nothing.
        Vouch_Code = New ReportFieldInfo(Me, "Vouch_Code", GetType(Int32))
        Item_Det_Code = New ReportFieldInfo(Me, "Item_Det_Code", GetType(Int32))
        lot_code = New ReportFieldInfo(Me, "lot_code", GetType(Int32))
        Agent_Code = New ReportFieldInfo(Me, "Agent_Code", GetType(Int32))
        Deleted = New ReportFieldInfo(Me, "Deleted", GetType(Boolean))
        Tot_Qty = New ReportFieldInfo(Me, "Tot_Qty", GetType(Double))
        Calc_Net_Amt = New ReportFieldInfo(Me, "Calc_Net_Amt", GetType(Double))
    End Sub

    ''' <summary>
    ''' The properties are read-write, so a caller can replace a field object after construction.
    ''' </summary>
    Public Property Vouch_Code() As ReportFieldInfo
    Public Property Item_Det_Code() As ReportFieldInfo
    Public Property lot_code() As ReportFieldInfo
    Public Property Agent_Code() As ReportFieldInfo
    Public Property Deleted() As ReportFieldInfo
    Public Property Tot_Qty() As ReportFieldInfo
    Public Property Calc_Net_Amt() As ReportFieldInfo

End Class
