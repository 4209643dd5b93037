Imports Logic.NET.DataSetQueryEngine
Imports Xunit

Public Class QueryEngineTests

    Private Function Sales() As DataTable
        Dim Dt As New DataTable("Data")
        Dt.Columns.Add("Region", GetType(String))
        Dt.Columns.Add("Month", GetType(String))
        Dt.Columns.Add("Net Amount", GetType(Decimal))
        Dt.Columns.Add("Qty", GetType(Integer))
        Dt.Rows.Add("North", "Jan", 10D, 1)
        Dt.Rows.Add("South", "Jan", 5D, 2)
        Dt.Rows.Add("North", "Feb", 7D, 3)
        Dt.Rows.Add(DBNull.Value, "Feb", 1D, DBNull.Value)
        Dt.Rows.Add(DBNull.Value, "Mar", 2D, DBNull.Value)
        Return Dt
    End Function

    Private Function Run(Sql As String, Dt As DataTable) As DataTable
        Using Cmd As New DsCommand
            Return Cmd.ExecuteDatable(Sql, Dt)
        End Using
    End Function

    <Fact>
    Public Sub GroupsAndSumsWithNullKeysAsOneGroup()
        Dim Dt = Sales()
        ' Names match regardless of case, and brackets are optional even for Net Amount with its
        ' space. The output keeps the source column's spelling, Region.
        Dim R = Run("SELECT  [region], SUM(Qty) As Qty, SUM(Net Amount) As Net Amount FROM Data" & vbCrLf & " GROUP BY [Region] " & vbCrLf & " ORDER BY [Region] ", Dt)
        Assert.Equal({"Region", "Qty", "Net Amount"}, R.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray)
        Assert.Equal(3, R.Rows.Count)
        ' The two null regions form one group, which sorts first. Its Qty sum is null because both
        ' of its Qty values are null, and its Net Amount is 1 + 2 = 3.
        Assert.True(IsDBNull(R.Rows(0)("Region")))
        Assert.True(IsDBNull(R.Rows(0)("Qty")))
        Assert.Equal(3D, R.Rows(0)("Net Amount"))
        Assert.Equal("North", R.Rows(1)("Region"))
        ' North sums 1 + 3 for Qty and 10 + 7 for Net Amount.
        Assert.Equal(4, R.Rows(1)("Qty"))
        Assert.Equal(17D, R.Rows(1)("Net Amount"))
        ' Summing an Integer column keeps the result Integer.
        Assert.Equal(GetType(Integer), R.Columns("Qty").DataType)
        ' The source table still holds all five rows.
        Assert.Equal(5, Dt.Rows.Count)
    End Sub

    <Fact>
    Public Sub TopIsTakenAfterOrderByOutputName()
        ' The FROM name need not match the table's name. The month totals are Jan 15, Feb 8 and
        ' Mar 2; sorting descending by the output name Net Amount and then taking two keeps Jan
        ' and Feb.
        Dim R = Run("SELECT  Top 2 [Month] As [Month], '' As yAxis , SUM(Net Amount) As [Net Amount] " & vbCrLf & " FROM Result GROUP BY [Month] ORDER BY Net Amount Desc ", Sales())
        Assert.Equal(2, R.Rows.Count)
        Assert.Equal("Jan", R.Rows(0)("Month"))
        Assert.Equal("Feb", R.Rows(1)("Month"))
        Assert.Equal(8D, R.Rows(1)("Net Amount"))
        ' A literal '' gives an empty-string column.
        Assert.Equal("", R.Rows(0)("yAxis"))
    End Sub

    <Fact>
    Public Sub PlainProjectionKeepsRowsAndSortsOnSeveralKeys()
        ' Units is an output alias and still serves as a sort key.
        Dim R = Run("SELECT Month, Qty As Units FROM Data ORDER BY Month, Units DESC", Sales())
        Assert.Equal(5, R.Rows.Count)
        Assert.Equal("Feb", R.Rows(0)("Month"))
        Assert.Equal(3, R.Rows(0)("Units"))
        ' Within Feb, sorting descending on Units puts 3 before the null.
        Assert.True(IsDBNull(R.Rows(1)("Units")))
        ' Months sort as text, so Mar comes after Feb and Jan.
        Assert.Equal("Mar", R.Rows(4)("Month"))
    End Sub

    <Fact>
    Public Sub UnknownOrUngroupedColumnsAreErrors()
        ' ThrowsAny accepts ArgumentException or any type derived from it; Shop is not a column.
        Assert.ThrowsAny(Of ArgumentException)(Function() Run("SELECT Shop, SUM(Qty) As Qty FROM Data GROUP BY Shop", Sales()))
        ' Month is neither grouped nor aggregated.
        Assert.ThrowsAny(Of ArgumentException)(Function() Run("SELECT Region, Month, SUM(Qty) As Qty FROM Data GROUP BY Region", Sales()))
        ' Sorting on a column that is not in the output is refused.
        Assert.ThrowsAny(Of ArgumentException)(Function() Run("SELECT Region FROM Data ORDER BY Qty", Sales()))
    End Sub

End Class
