''' <summary>
''' Describes the It_Mst_Det table for report queries. The constructor passes the table name, a
''' caller-supplied alias and the query builder to ReportTableInfo, then creates one ReportFieldInfo
''' per column, each linked back to this instance.
''' </summary>
Public Class It_Mst_Det
    Inherits ReportTableInfo

    ''' <summary>
    ''' Every property is assigned once, in the constructor. The string given to each field equals
    ''' its property name, so renaming a property leaves that text unchanged.
    ''' </summary>
    Public Property item_det_code As ReportFieldInfo
    Public Property pack_code As ReportFieldInfo
    Public Property Basic_Rate As ReportFieldInfo
    Public Property Pur_Rate As ReportFieldInfo
    Public Property Sale_Rate As ReportFieldInfo
    Public Property item_hd_code As ReportFieldInfo
    Public Property MRP As ReportFieldInfo
    Public Property User_Code As ReportFieldInfo
    Public Property Sp_Rate1 As ReportFieldInfo
    Public Property Sp_Rate2 As ReportFieldInfo
    Public Property Sp_Rate3 As ReportFieldInfo
    Public Property Sp_Rate4 As ReportFieldInfo
    Public Property Sp_Rate5 As ReportFieldInfo
    Public Property Item_O_Det_Code As ReportFieldInfo
    Public Property Addl_Item_Code As ReportFieldInfo

    ''' <summary>
    ''' The base constructor runs first, so Me is already initialised as a ReportTableInfo when each
    ''' field receives it.
    ''' </summary>
    Public Sub New(TableAlias As String, QueryBuilder As ReportQueryBuilder)
        MyBase.New("It_Mst_Det", TableAlias, QueryBuilder)
        item_det_code = New ReportFieldInfo(Me, "item_det_code", GetType(Integer))
        pack_code = New ReportFieldInfo(Me, "pack_code", GetType(Integer))
        ' Rate fields and MRP carry Decimal, the code fields Integer, and User_Code and
        ' Addl_Item_Code String.
        Basic_Rate = New ReportFieldInfo(Me, "Basic_Rate", GetType(Decimal))
        Pur_Rate = New ReportFieldInfo(Me, "Pur_Rate", GetType(Decimal))
        Sale_Rate = New ReportFieldInfo(Me, "Sale_Rate", GetType(Decimal))
        MRP = New ReportFieldInfo(Me, "MRP", GetType(Decimal))
        User_Code = New ReportFieldInfo(Me, "User_Code", GetType(String))
        Sp_Rate1 = New ReportFieldInfo(Me, "Sp_Rate1", GetType(Decimal))
        Sp_Rate2 = New ReportFieldInfo(Me, "Sp_Rate2", GetType(Decimal))
        Sp_Rate3 = New ReportFieldInfo(Me, "Sp_Rate3", GetType(Decimal))
        Sp_Rate4 = New ReportFieldInfo(Me, "Sp_Rate4", GetType(Decimal))
        Sp_Rate5 = New ReportFieldInfo(Me, "Sp_Rate5", GetType(Decimal))
        item_hd_code = New ReportFieldInfo(Me, "item_hd_code", GetType(Integer))
        Item_O_Det_Code = New ReportFieldInfo(Me, "Item_O_Det_Code", GetType(Integer))
        Addl_Item_Code = New ReportFieldInfo(Me, "Addl_Item_Code", GetType(String))
    End Sub
End Class
