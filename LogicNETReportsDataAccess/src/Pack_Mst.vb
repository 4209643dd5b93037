' Maps the Pack_Mst table for report queries, exposing its columns as typed ReportFieldInfo
' objects.
Imports Logic.NET.Rep

Public Class Pack_Mst
    Inherits ReportTableInfo

    Public Sub New(ByVal TableAlias As String, ByVal QueryBuilder As ReportQueryBuilder)
        MyBase.New("Pack_Mst", TableAlias, QueryBuilder)
    End Sub
    ''' <summary>
    ''' Each field receives Me, so it belongs to this alias rather than to another instance of the
    ''' table.
    ''' </summary>
    Public Property Pack_code() As New ReportFieldInfo(Me, "Pack_code", GetType(Int32))
    Public Property Pack_Name() As New ReportFieldInfo(Me, "Pack_Name", GetType(String))
    Public Property Order_() As New ReportFieldInfo(Me, "Order_", GetType(Int32))
    Public Property Pack_Short_Name() As New ReportFieldInfo(Me, "Pack_Short_Name", GetType(String))
End Class
