' Describes two database tables, It_Mst_Hd and It_Mst_Names, as field catalogues for the report
' query builder. Each class passes its table name, the caller's alias and the builder to the
' ReportTableInfo base. Each column is then exposed as a ReportFieldInfo that is bound to the
' owning table instance and carries the column name and its .NET type. Both tables carry an
' Integer Item_Name_Code column, and It_Mst_Names adds the matching Item_Name text.
Imports System.Data.Sql
Imports System.Data.SqlClient

Imports Logic.NET.Reports
Imports Logic.NET.GlobalFunctions.ConnectionClass

''' <summary>
''' Holds one ReportFieldInfo per column of It_Mst_Hd. Numeric codes are typed Integer, and names,
''' descriptions and Raw_Or_Finish are typed String.
''' </summary>
Public Class It_Mst_Hd

    Inherits ReportTableInfo

    ''' <summary>
    ''' The alias is supplied by the caller, so the same table can be added to one query builder
    ''' more than once under different aliases.
    ''' </summary>
    Public Sub New(ByVal TableAlias As String, ByVal QueryBuilder As ReportQueryBuilder)
        ' MyBase.New must come first. VB runs the property initializers only after the base
        ' constructor returns, so every field created with Me already sees a table that has its
        ' name, alias and builder.
        MyBase.New("It_Mst_Hd", TableAlias, QueryBuilder)
        ' Color_Code is built here, after all the property initializers have run, rather than
        ' inline like its neighbours, so it is the last field object this constructor creates.
        Color_Code = New ReportFieldInfo(Me, "Color_Code", GetType(Integer))
    End Sub

    ''' <summary>
    ''' Each initializer creates a new ReportFieldInfo per table instance. Two aliases of this table
    ''' therefore never share field objects.
    ''' </summary>
    Public Property item_hd_code As ReportFieldInfo = New ReportFieldInfo(Me, "item_hd_code", GetType(Integer))
    Public Property item_hd_name As ReportFieldInfo = New ReportFieldInfo(Me, "item_hd_name", GetType(String))
    Public Property item_hd_desc As ReportFieldInfo = New ReportFieldInfo(Me, "item_hd_desc", GetType(String))
    Public Property comp_code As ReportFieldInfo = New ReportFieldInfo(Me, "comp_code", GetType(Integer))
    Public Property group_code As ReportFieldInfo = New ReportFieldInfo(Me, "group_code", GetType(Integer))
    ''' <summary>
    ''' group_Name has no initializer and is not set in the constructor, so it holds Nothing until
    ''' something assigns it. Callers must check for that before using it.
    ''' </summary>
    Public Property group_Name As ReportFieldInfo
    Public Property tax_code1 As ReportFieldInfo = New ReportFieldInfo(Me, "tax_code1", GetType(Integer))
    Public Property tax_code2 As ReportFieldInfo = New ReportFieldInfo(Me, "tax_code2", GetType(Integer))
    Public Property tax_code3 As ReportFieldInfo = New ReportFieldInfo(Me, "tax_code3", GetType(Integer))
    ''' <summary>
    ''' This is declared without an initializer because the constructor assigns it.
    ''' </summary>
    Public Property Color_Code As ReportFieldInfo
    Public Property tax_code4 As ReportFieldInfo = New ReportFieldInfo(Me, "tax_code4", GetType(Integer))
    Public Property tax_code5 As ReportFieldInfo = New ReportFieldInfo(Me, "tax_code5", GetType(Integer))
    Public Property tax_code6 As ReportFieldInfo = New ReportFieldInfo(Me, "tax_code6", GetType(Integer))
    Public Property tax_code7 As ReportFieldInfo = New ReportFieldInfo(Me, "tax_code7", GetType(Integer))
    Public Property tax_code8 As ReportFieldInfo = New ReportFieldInfo(Me, "tax_code8", GetType(Integer))
    Public Property tax_code9 As ReportFieldInfo = New ReportFieldInfo(Me, "tax_code9", GetType(Integer))
    Public Property tax_code10 As ReportFieldInfo = New ReportFieldInfo(Me, "tax_code10", GetType(Integer))
    ''' <summary>
    ''' Raw_Or_Finish is typed String, unlike the surrounding Integer code columns.
    ''' </summary>
    Public Property Raw_Or_Finish As ReportFieldInfo = New ReportFieldInfo(Me, "Raw_Or_Finish", GetType(String))
    Public Property Item_Name_Code As ReportFieldInfo = New ReportFieldInfo(Me, "Item_Name_Code", GetType(Integer))
    Public Property Group_Code2 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code2", GetType(Integer))
    Public Property Group_Code3 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code3", GetType(Integer))
    Public Property Group_Code4 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code4", GetType(Integer))
    Public Property Group_Code5 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code5", GetType(Integer))
    ''' <summary>
    ''' The Group_Code columns are not declared in numeric order; Group_Code12 and 13 come before 6
    ''' to 11. Only the column name string links each property to its column, not its position.
    ''' </summary>
    Public Property Group_Code12 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code12", GetType(Integer))
    Public Property Group_Code13 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code13", GetType(Integer))
    Public Property Comm_It_Desc_Code As ReportFieldInfo = New ReportFieldInfo(Me, "Comm_It_Desc_Code", GetType(Integer))
    Public Property Group_Code6 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code6", GetType(Integer))
    Public Property Group_Code7 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code7", GetType(Integer))
    Public Property Group_Code8 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code8", GetType(Integer))
    Public Property Group_Code9 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code9", GetType(Integer))
    Public Property Group_Code10 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code10", GetType(Integer))
    Public Property Group_Code11 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code11", GetType(Integer))
    Public Property Group_Code14 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code14", GetType(Integer))
    Public Property Group_Code15 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code15", GetType(Integer))
    Public Property Group_Code16 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code16", GetType(Integer))
    Public Property Group_Code17 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code17", GetType(Integer))
    Public Property Group_Code18 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code18", GetType(Integer))
    Public Property Group_Code19 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code19", GetType(Integer))
    Public Property Group_Code20 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code20", GetType(Integer))
    Public Property Group_Code21 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code21", GetType(Integer))
    Public Property Group_Code22 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code22", GetType(Integer))
    Public Property Group_Code23 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code23", GetType(Integer))
    Public Property Group_Code24 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code24", GetType(Integer))
    Public Property Group_Code25 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code25", GetType(Integer))
    Public Property Group_Code26 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code26", GetType(Integer))
    Public Property Group_Code27 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code27", GetType(Integer))
    Public Property Group_Code28 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code28", GetType(Integer))
    Public Property Group_Code29 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code29", GetType(Integer))
    Public Property Group_Code30 As ReportFieldInfo = New ReportFieldInfo(Me, "Group_Code30", GetType(Integer))
    ''' <summary>
    ''' Like group_Name, GM1 is left Nothing by this class.
    ''' </summary>
    Public Property GM1 As ReportFieldInfo

End Class
''' <summary>
''' Maps the It_Mst_Names table, which pairs an Item_Name text with its Integer Item_Name_Code, the
''' same column name and type that It_Mst_Hd exposes.
''' </summary>
Public Class It_Mst_Names

    Inherits ReportTableInfo

    ''' <summary>
    ''' This only forwards the fixed table name, the alias and the builder. Both fields below are
    ''' created by their initializers once the base constructor has run.
    ''' </summary>
    Public Sub New(ByVal TableAlias As String, ByVal QueryBuilder As ReportQueryBuilder)
        MyBase.New("It_Mst_Names", TableAlias, QueryBuilder)
    End Sub

    Public Property Item_Name As ReportFieldInfo = New ReportFieldInfo(Me, "Item_Name", GetType(String))
    Public Property Item_Name_Code As ReportFieldInfo = New ReportFieldInfo(Me, "Item_Name_Code", GetType(Integer))

End Class
