' Describes the Lot_Mst table to the report query layer. The constructor hands the fixed table
' name, a caller-chosen alias and the shared query builder to ReportTableInfo. Each property holds
' a ReportFieldInfo that ties one column name and its .NET type to this instance. Callers make one
' instance per alias and read its field properties to build a query.
Imports Logic.NET.Rep

Public Class Lot_Mst
    Inherits ReportTableInfo
    Public Sub New(ByVal TableAlias As String, ByVal QueryBuilder As ReportQueryBuilder)
        ' The table name is fixed here, so only TableAlias tells apart instances of this table
        ' made for the same query builder.
        MyBase.New("Lot_Mst", TableAlias, QueryBuilder)
    End Sub
    ''' <summary>
    ''' Property initializers run after MyBase.New returns, so Me is already set up by
    ''' ReportTableInfo when each field is created.
    ''' </summary>
    Public Property item_det_code() As New ReportFieldInfo(Me, "item_det_code", GetType(Int32))
    Public Property lot_code() As New ReportFieldInfo(Me, "lot_code", GetType(Int32))
    Public Property lot_number() As New ReportFieldInfo(Me, "lot_number", GetType(String))

    Public Property godown_code() As New ReportFieldInfo(Me, "godown_code", GetType(Int32))
    Public Property exp_dmg() As New ReportFieldInfo(Me, "exp_dmg", GetType(String))
    ''' <summary>
    ''' Rate columns are typed Decimal, while Tot_Qty and Tot_Amount below are typed Double.
    ''' </summary>
    Public Property sale_rate() As New ReportFieldInfo(Me, "sale_rate", GetType(Decimal))
    Public Property pur_rate() As New ReportFieldInfo(Me, "pur_rate", GetType(Decimal))
    Public Property basic_rate() As New ReportFieldInfo(Me, "basic_rate", GetType(Decimal))

    Public Property sp_rate1() As New ReportFieldInfo(Me, "sp_rate1", GetType(Decimal))
    Public Property sp_rate2() As New ReportFieldInfo(Me, "sp_rate2", GetType(Decimal))
    Public Property sp_rate3() As New ReportFieldInfo(Me, "sp_rate3", GetType(Decimal))
    Public Property sp_rate4() As New ReportFieldInfo(Me, "sp_rate4", GetType(Decimal))
    Public Property sp_rate5() As New ReportFieldInfo(Me, "sp_rate5", GetType(Decimal))

    Public Property Tax_Code1() As New ReportFieldInfo(Me, "Tax_Code1", GetType(Int32))
    Public Property Tax_Code2() As New ReportFieldInfo(Me, "Tax_Code2", GetType(Int32))
    Public Property Tax_Code3() As New ReportFieldInfo(Me, "Tax_Code3", GetType(Int32))
    Public Property Tax_Code4() As New ReportFieldInfo(Me, "Tax_Code4", GetType(Int32))
    Public Property Tax_Code5() As New ReportFieldInfo(Me, "Tax_Code5", GetType(Int32))


    Public Property Tot_Qty() As New ReportFieldInfo(Me, "Tot_Qty", GetType(Double))
    Public Property Tot_Amount() As New ReportFieldInfo(Me, "Tot_Amount", GetType(Double))
    Public Property Order_() As New ReportFieldInfo(Me, "Order_", GetType(Int32))
    Public Property Org_Lot_Code() As New ReportFieldInfo(Me, "Org_Lot_Code", GetType(Int32))

End Class
