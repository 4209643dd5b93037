Imports System.Text

Namespace LogicADONET

    Public Enum Aggregate
        None
        Sum
        Count
        Min
        Max
    End Enum

    Public Enum FilterType
        FieldValue
        FieldComparison
        FilterString
    End Enum

    Public Enum FilterCriteria
        Equals
        NotEquals
        GreaterThan
        GreaterThanOrEqualTo
        LessThan
        LessThanOrEqualTo
        Between
        Contains
        StartsWith
        EndsWith
        [In]
    End Enum

    Public Enum OrderDirection
        Ascending
        Descending
    End Enum

    ''' <summary>A query parameter kept by name, type and value until the query runs.</summary>
    Public Class DbParameterInfo
        ''' <summary>
        ''' A Value of Nothing is sent as DBNull when the command is built.
        ''' </summary>
        Public Property Name As String
        Public Property Type As DbType
        Public Property Value As Object
    End Class

    ''' <summary>One clause of a query being built, with the parameters its text names.</summary>
    Public Class LogicQueryPart
        ''' <summary>
        ''' Append adds text as given, with no separator, so each clause carries its own keyword and
        ''' leading space: SelectStr "SELECT a" and FromStr " FROM t" join to "SELECT a FROM t".
        ''' </summary>
        Private ReadOnly Text As New StringBuilder
        Friend ReadOnly Parameters As New List(Of DbParameterInfo)

        Public Sub Append(ByVal Value As String)
            Text.Append(Value)
        End Sub

        ''' <summary>
        ''' Nothing ties the parameter to a placeholder in the text; the caller keeps the name and
        ''' the text in step.
        ''' </summary>
        Public Sub AddDbParemeter(ByVal Parameter As DbParameterInfo)
            Parameters.Add(Parameter)
        End Sub

        Public Overrides Function ToString() As String
            Return Text.ToString
        End Function
    End Class

    ''' <summary>
    ''' A SELECT built clause by clause, and the queries joined to it by UnionAll; each joined part
    ''' is run as a derived table so it keeps its own TOP and ORDER BY.
    ''' </summary>
    Public Class LogicADOQueryManager
        Private ReadOnly Conn As LogicDataConnection
        Private ReadOnly Unions As New List(Of LogicADOQueryManager)

        Public ReadOnly Property SelectStr As New LogicQueryPart
        Public ReadOnly Property FromStr As New LogicQueryPart
        Public ReadOnly Property WhereStr As New LogicQueryPart
        Public ReadOnly Property GroupByStr As New LogicQueryPart
        Public ReadOnly Property OrderByStr As New LogicQueryPart

        Public Sub New(ByVal Conn As LogicDataConnection)
            Me.Conn = Conn
        End Sub

        ''' <summary>
        ''' Keeps a reference, so changes made to Query afterwards still show up when this query
        ''' runs.
        ''' </summary>
        Public Sub UnionAll(ByVal Query As LogicADOQueryManager)
            Unions.Add(Query)
        End Sub

        Private Function PartText() As String
            Return SelectStr.ToString & FromStr.ToString & WhereStr.ToString & GroupByStr.ToString & OrderByStr.ToString
        End Function

        Public Overrides Function ToString() As String
            ' With two joined queries the text is SELECT * FROM (this) As U0 UNION ALL SELECT *
            ' FROM (first) As U1 UNION ALL SELECT * FROM (second) As U2; a joined query's own
            ' joins sit nested inside its derived table.
            If Unions.Count = 0 Then Return PartText()
            Dim Parts As New List(Of String) From {PartText()}
            Parts.AddRange(Unions.Select(Function(u) u.ToString))
            Return String.Join(" UNION ALL ", Parts.Select(Function(p, i) "SELECT * FROM (" & p & ") As U" & i))
        End Function

        ''' <summary>
        ''' Collected in the order the text is written: this query's five clauses, then each joined
        ''' query's full list, so positional parameters line up; equal names are not merged.
        ''' </summary>
        Private Function Parameters() As List(Of DbParameterInfo)
            Dim All As New List(Of DbParameterInfo)
            For Each Part In {SelectStr, FromStr, WhereStr, GroupByStr, OrderByStr}
                All.AddRange(Part.Parameters)
            Next
            For Each Union In Unions
                All.AddRange(Union.Parameters)
            Next
            Return All
        End Function

        Public Function ExecuteQuery() As DataTable
            Return Conn.RunQuery(ToString, Parameters)
        End Function

        ''' <summary>Rows PageSize*(PageNumber-1)+1 .. PageSize*PageNumber of the result (PageNumber from 1).</summary>
        Public Function ExecuteQuery(ByVal PageSize As Integer, ByVal PageNumber As Integer) As DataTable
            ' Paging is done in memory on the full result, fetched anew each call: PageSize 10 and
            ' PageNumber 3 skip 20 rows and keep rows 21 to 30; a page past the end gives an empty
            ' table with the same columns.
            Dim All As DataTable = ExecuteQuery()
            Dim Page As DataTable = All.Clone
            For Each Row As DataRow In All.Rows.Cast(Of DataRow).Skip(PageSize * (PageNumber - 1)).Take(PageSize)
                Page.ImportRow(Row)
            Next
            Return Page
        End Function

        Public Function GetTotalPages(ByVal PageSize As Integer) As Integer
            ' Also runs the whole query; the / gives a Double, so 25 rows in pages of 10 is 2.5,
            ' rounded up to 3, and no rows give 0.
            Return CInt(Math.Ceiling(ExecuteQuery().Rows.Count / PageSize))
        End Function
    End Class

End Namespace
