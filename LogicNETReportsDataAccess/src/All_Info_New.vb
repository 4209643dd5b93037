' Describes five database tables to the report query layer, with one class per table, each
' deriving from ReportTableInfo. Every constructor hands the base class a fixed table name
' together with the caller's alias and ReportQueryBuilder. It then builds one ReportFieldInfo per
' column, passing Me to tie the field to that table instance, along with the column name string
' and a .NET type. Each property is Nothing until its constructor runs, and every declared
' property is assigned there. Creating the same class twice with different aliases yields two
' independent sets of field objects.
Imports Logic.NET.Reports.Interfaces

''' <summary>
''' Maps the Comp_Mst table; its twenty field properties match one-to-one the column strings
''' assigned in the constructor, with property names and casing identical to those strings.
''' </summary>
Public Class Comp_Mst
    Inherits ReportTableInfo

    Public Property comp_code As ReportFieldInfo

    Public Property comp_name As ReportFieldInfo

    Public Property comp_short_name As ReportFieldInfo

    Public Property tax_code1 As ReportFieldInfo

    Public Property tax_code2 As ReportFieldInfo

    Public Property tax_code3 As ReportFieldInfo

    Public Property tax_code4 As ReportFieldInfo

    Public Property tax_code5 As ReportFieldInfo

    Public Property tax_code6 As ReportFieldInfo

    Public Property tax_code7 As ReportFieldInfo

    Public Property tax_code8 As ReportFieldInfo

    Public Property tax_code9 As ReportFieldInfo

    Public Property tax_code10 As ReportFieldInfo

    Public Property Godown_Code As ReportFieldInfo

    Public Property Group_Code As ReportFieldInfo

    Public Property Group_Code1 As ReportFieldInfo

    Public Property Group_Code2 As ReportFieldInfo

    Public Property Group_Code3 As ReportFieldInfo

    Public Property Group_Code4 As ReportFieldInfo

    Public Property Group_Code5 As ReportFieldInfo

    ''' <summary>
    ''' The table name is hard-coded in the MyBase.New call, so only TableAlias and QueryBuilder
    ''' differ between instances of this class; the fields below are created after the base
    ''' constructor has run.
    ''' </summary>
    Public Sub New(ByVal TableAlias As String, ByVal QueryBuilder As ReportQueryBuilder)
        MyBase.New("Comp_Mst", TableAlias, QueryBuilder)

        comp_code = New ReportFieldInfo(Me, "comp_code", GetType(Integer))

        comp_name = New ReportFieldInfo(Me, "comp_name", GetType(System.String))

        comp_short_name = New ReportFieldInfo(Me, "comp_short_name", GetType(System.String))

        ' The ten tax code columns are all typed Integer; adding another one needs both a new
        ' property and a matching assignment here, since nothing in the class generates them.
        tax_code1 = New ReportFieldInfo(Me, "tax_code1", GetType(Integer))

        tax_code2 = New ReportFieldInfo(Me, "tax_code2", GetType(Integer))

        tax_code3 = New ReportFieldInfo(Me, "tax_code3", GetType(Integer))

        tax_code4 = New ReportFieldInfo(Me, "tax_code4", GetType(Integer))

        tax_code5 = New ReportFieldInfo(Me, "tax_code5", GetType(Integer))

        tax_code6 = New ReportFieldInfo(Me, "tax_code6", GetType(Integer))

        tax_code7 = New ReportFieldInfo(Me, "tax_code7", GetType(Integer))

        tax_code8 = New ReportFieldInfo(Me, "tax_code8", GetType(Integer))

        tax_code9 = New ReportFieldInfo(Me, "tax_code9", GetType(Integer))

        tax_code10 = New ReportFieldInfo(Me, "tax_code10", GetType(Integer))

        Godown_Code = New ReportFieldInfo(Me, "Godown_Code", GetType(Integer))

        ' These Group_Code columns share their name, apart from case, with group_code in
        ' Group_Mst, which is also typed Integer.
        Group_Code = New ReportFieldInfo(Me, "Group_Code", GetType(Integer))

        Group_Code1 = New ReportFieldInfo(Me, "Group_Code1", GetType(Integer))

        Group_Code2 = New ReportFieldInfo(Me, "Group_Code2", GetType(Integer))

        Group_Code3 = New ReportFieldInfo(Me, "Group_Code3", GetType(Integer))

        Group_Code4 = New ReportFieldInfo(Me, "Group_Code4", GetType(Integer))

        Group_Code5 = New ReportFieldInfo(Me, "Group_Code5", GetType(Integer))

    End Sub

End Class

''' <summary>
''' Maps Cust_Mst_Det with nine fields covering name parts, birth date, membership data, a deletion
''' flag and the Cust_Hd_Code integer.
''' </summary>
Public Class Cust_Mst_Det
    Inherits ReportTableInfo

    Public Property Last_Name As ReportFieldInfo

    Public Property Middle_Name As ReportFieldInfo

    Public Property First_Name As ReportFieldInfo

    Public Property Birth_Date As ReportFieldInfo

    Public Property Membership_No As ReportFieldInfo

    Public Property Cust_Code As ReportFieldInfo

    Public Property Cust_Hd_Code As ReportFieldInfo

    Public Property MemberShip_Series As ReportFieldInfo

    Public Property Deleted_ As ReportFieldInfo

    Public Sub New(ByVal TableAlias As String, ByVal QueryBuilder As ReportQueryBuilder)
        MyBase.New("Cust_Mst_Det", TableAlias, QueryBuilder)

        Last_Name = New ReportFieldInfo(Me, "Last_Name", GetType(System.String))

        Middle_Name = New ReportFieldInfo(Me, "Middle_Name", GetType(System.String))

        First_Name = New ReportFieldInfo(Me, "First_Name", GetType(System.String))

        ' Assignments here follow a different order from the property declarations, with
        ' Cust_Hd_Code set before Birth_Date; each property is still assigned exactly once.
        Cust_Hd_Code = New ReportFieldInfo(Me, "Cust_Hd_Code", GetType(Integer))

        ' Birth_Date is the only DateTime-typed field among these five tables.
        Birth_Date = New ReportFieldInfo(Me, "Birth_Date", GetType(System.DateTime))

        Membership_No = New ReportFieldInfo(Me, "Membership_No", GetType(Integer))

        Cust_Code = New ReportFieldInfo(Me, "Cust_Code", GetType(Integer))

        MemberShip_Series = New ReportFieldInfo(Me, "MemberShip_Series", GetType(System.String))

        ' Deleted_ is the only Boolean field among these tables, and its trailing underscore
        ' belongs to the column name string as well as to the property name.
        Deleted_ = New ReportFieldInfo(Me, "Deleted_", GetType(Boolean))

    End Sub

End Class

''' <summary>
''' Maps Cust_Mst_Hd with nine fields, mostly strings for address and contact columns, plus three
''' Integer codes.
''' </summary>
Public Class Cust_Mst_Hd
    Inherits ReportTableInfo

    Public Property Loc_Code As ReportFieldInfo

    Public Property House_No As ReportFieldInfo

    Public Property Telephone_No1 As ReportFieldInfo

    Public Property Mobile_No As ReportFieldInfo

    Public Property Address As ReportFieldInfo

    Public Property Cust_Hd_Code As ReportFieldInfo

    Public Property EMail As ReportFieldInfo

    Public Property Branch_Code As ReportFieldInfo

    Public Property Address_1 As ReportFieldInfo

    Public Sub New(ByVal TableAlias As String, ByVal QueryBuilder As ReportQueryBuilder)
        MyBase.New("Cust_Mst_Hd", TableAlias, QueryBuilder)

        Loc_Code = New ReportFieldInfo(Me, "Loc_Code", GetType(Integer))

        House_No = New ReportFieldInfo(Me, "House_No", GetType(System.String))

        Telephone_No1 = New ReportFieldInfo(Me, "Telephone_No1", GetType(System.String))

        Mobile_No = New ReportFieldInfo(Me, "Mobile_No", GetType(System.String))

        ' Cust_Hd_Code appears with the same name and Integer type in Cust_Mst_Det.
        Cust_Hd_Code = New ReportFieldInfo(Me, "Cust_Hd_Code", GetType(Integer))

        Address = New ReportFieldInfo(Me, "Address", GetType(System.String))

        EMail = New ReportFieldInfo(Me, "EMail", GetType(System.String))

        Branch_Code = New ReportFieldInfo(Me, "Branch_Code", GetType(Integer))

        Address_1 = New ReportFieldInfo(Me, "Address_1", GetType(System.String))

    End Sub

End Class

''' <summary>
''' Maps Group_Mst; note that its property and column names use lower-case group_code and
''' group_name, while the last one uses mixed case.
''' </summary>
Public Class Group_Mst
    Inherits ReportTableInfo

    Public Property group_code As ReportFieldInfo

    Public Property group_name As ReportFieldInfo

    Public Property H_Grp_Code As ReportFieldInfo

    Public Property level_h As ReportFieldInfo

    Public Property level_v As ReportFieldInfo

    Public Property Group_Short_Name As ReportFieldInfo

    Public Sub New(ByVal TableAlias As String, ByVal QueryBuilder As ReportQueryBuilder)
        MyBase.New("Group_Mst", TableAlias, QueryBuilder)

        group_code = New ReportFieldInfo(Me, "group_code", GetType(Integer))

        group_name = New ReportFieldInfo(Me, "group_name", GetType(System.String))

        H_Grp_Code = New ReportFieldInfo(Me, "H_Grp_Code", GetType(Integer))

        ' level_h and level_v are typed Double, unlike the Integer codes elsewhere in this class.
        level_h = New ReportFieldInfo(Me, "level_h", GetType(Double))

        level_v = New ReportFieldInfo(Me, "level_v", GetType(Double))

        Group_Short_Name = New ReportFieldInfo(Me, "Group_Short_Name", GetType(System.String))

    End Sub

End Class

''' <summary>
''' The smallest mapping here: three columns, one Integer code and two strings.
''' </summary>
Public Class Item_Color_Mst
    Inherits ReportTableInfo

    Public Property Color_Name As ReportFieldInfo

    Public Property Color_Code As ReportFieldInfo

    Public Property Color_Short_Name As ReportFieldInfo

    Public Sub New(ByVal TableAlias As String, ByVal QueryBuilder As ReportQueryBuilder)
        MyBase.New("Item_Color_Mst", TableAlias, QueryBuilder)

        Color_Name = New ReportFieldInfo(Me, "Color_Name", GetType(System.String))

        Color_Code = New ReportFieldInfo(Me, "Color_Code", GetType(Integer))

        Color_Short_Name = New ReportFieldInfo(Me, "Color_Short_Name", GetType(System.String))

    End Sub

End Class
