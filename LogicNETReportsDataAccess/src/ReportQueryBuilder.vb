' ReportQueryBuilder gathers tables, join pairs, filters, selected fields and sort entries, then
' Build turns them into FROM, WHERE, SELECT, GROUP BY and ORDER BY text on a LogicADOQueryManager.
' The multi-year Build runs the single-year Build once per year and chains the results with
' UnionAll. Each single-year Build first sets FinancialYear, which ReportTableInfo.TableName reads
' through its QueryBuilder to add a year suffix to year tables. Filters are built against the
' connection during Build, and their parameters are copied onto the WHERE text. FinYearInfo
' carries the year key, and ReportTableInfo describes a table tied back to a builder.
Imports System.Text
Imports System.ComponentModel
Imports LogicADONET

Public Class ReportQueryBuilder
    Implements IDisposable

    ''' <summary>
    ''' Sets the FROM order; AddTables skips a table that Contains already finds.
    ''' </summary>
    Dim TableList As New List(Of ReportTableInfo)
    Dim TableJoins As New List(Of ReportFieldJoins)
    Dim Filters As New List(Of ReportFilterInfo)
    ''' <summary>
    ''' Keyed by field, so each field gets one sort entry; the first direction given wins and later
    ''' OrderBy calls for that field are ignored.
    ''' </summary>
    Dim OrderBYList As New Dictionary(Of ReportFieldInfo, ReportOrderByInfo)
    Dim SelectList As New List(Of ReportFieldInfo)

    ''' <summary>
    ''' Overwritten by every single-year Build call, so after a multi-year build it holds the last
    ''' year in the list.
    ''' </summary>
    Property FinancialYear As String
    Property Distinct As Boolean

    ''' <summary>
    ''' FinancialYear and Distinct are left as they are.
    ''' </summary>
    Sub Clear()
        TableList.Clear()
        TableJoins.Clear()
        Filters.Clear()
        OrderBYList.Clear()
        SelectList.Clear()
    End Sub

    Sub AddTables(ParamArray Tabels() As ReportTableInfo)
        For Each _table In Tabels
            If Not TableList.Contains(_table) Then TableList.Add(_table)
        Next
    End Sub

    ''' <summary>
    ''' A field that is already Selected keeps its earlier alias or aggregate; SelectList holds each
    ''' field once.
    ''' </summary>
    Sub [Select](ParamArray Fields() As ReportFieldInfo)

        For Each _field In Fields
            If Not _field.Selected Then _field.Select()
            If Not SelectList.Contains(_field) Then SelectList.Add(_field)
        Next
    End Sub

    ''' <summary>
    ''' The aggregate and alias apply only if the field has not been selected yet.
    ''' </summary>
    Sub [Select](Aggregate As Aggregate, Field As ReportFieldInfo, FieldAs As String)
        If Not Field.Selected Then Field.Select(Aggregate, FieldAs)

        If Not SelectList.Contains(Field) Then SelectList.Add(Field)
    End Sub

    Sub [Select](Field As ReportFieldInfo, FieldAs As String)
        If Not Field.Selected Then Field.Select(FieldAs)

        If Not SelectList.Contains(Field) Then SelectList.Add(Field)
    End Sub

    ''' <summary>
    ''' The new field gets the GroupBy text, which Build checks for fixed fields when deciding what
    ''' to group on.
    ''' </summary>
    Sub [Select](Field As String, FieldAs As String, GroupBy As String)
        Dim fld = New ReportFieldInfo(Me, Field, GroupBy)

        Me.Select(fld, FieldAs)
    End Sub

    ''' <summary>
    ''' Joins become equality conditions in the WHERE clause, and they are the only way a table
    ''' counts as linked for the check in Build; no duplicate check is made.
    ''' </summary>
    Sub Join(Field1 As ReportFieldInfo, Field2 As ReportFieldInfo)
        TableJoins.Add(New ReportFieldJoins(Field1, Field2))
    End Sub

    Sub OrderBy(ParamArray Fields() As ReportFieldInfo)

        For Each _field In Fields
            If Not OrderBYList.ContainsKey(_field) Then OrderBYList.Add(_field, New ReportOrderByInfo(_field, OrderDirection.Ascending))
        Next
    End Sub

    Sub OrderBy(Field As ReportFieldInfo, Direction As OrderDirection)
        If Not OrderBYList.ContainsKey(Field) Then OrderBYList.Add(Field, New ReportOrderByInfo(Field, Direction))
    End Sub

    ''' <summary>
    ''' Only the first two values are used and any extra are ignored; with no values, Value1 and
    ''' Value2 are left unset.
    ''' </summary>
    Sub AddFilter(field As ReportFieldInfo, Criteria As FilterCriteria, ParamArray Value() As Object)
        Dim Fltr = New ReportFilterInfo

        Fltr.Field = field
        Fltr.Criteria = Criteria
        Fltr.FilterType = FilterType.FieldValue

        If Value.Length > 0 Then Fltr.Value1 = Value(0)
        If Value.Length > 1 Then Fltr.Value2 = Value(1)


        Filters.Add(Fltr)
    End Sub

    Sub AddFilter(field1 As ReportFieldInfo, Criteria As FilterCriteria, field2 As ReportFieldInfo)

        Dim Fltr = New ReportFilterInfo

        Fltr.Field = field1
        Fltr.Field2 = field2
        Fltr.Criteria = Criteria
        Fltr.FilterType = FilterType.FieldComparison

        Filters.Add(Fltr)


    End Sub

    ''' <summary>
    ''' A raw string filter carries no field, so it names no tables for the link check or for
    ''' RebuildTableList.
    ''' </summary>
    Sub AddFilter(Filter As String)
        Dim Fltr = New ReportFilterInfo

        Fltr.FilterType = FilterType.FilterString
        Fltr.FilterString = Filter

        Filters.Add(Fltr)
    End Sub

    ''' <summary>
    ''' Gathers the parent tables of field-value filters, field-comparison filters and selected
    ''' fields into a local set that shadows the TableList field.
    ''' </summary>
    Private Sub RebuildTableList()
        Dim TableList = New HashSet(Of ReportTableInfo)

        For Each _fltr In Filters
            If _fltr.FilterType = FilterType.FieldValue Then
                If Not TableList.Contains(_fltr.Field.Parent) Then TableList.Add(_fltr.Field.Parent)
            ElseIf _fltr.FilterType = FilterType.FieldComparison Then
                If Not TableList.Contains(_fltr.Field.Parent) Then TableList.Add(_fltr.Field.Parent)
                If Not TableList.Contains(_fltr.Field2.Parent) Then TableList.Add(_fltr.Field2.Parent)
            End If
        Next

        For Each _fltr In SelectList
            If Not TableList.Contains(_fltr.Parent) Then TableList.Add(_fltr.Parent)
        Next
    End Sub

    ''' <summary>
    ''' FinancialYears needs at least one item because Item(0) is read first. For three years, year
    ''' 0 is built, then years 1 and 2 are each built and joined on with UnionAll.
    ''' </summary>
    Function Build(Conn As LogicDataConnection, FinancialYears As List(Of FinYearInfo), RecordsToFetch As Integer) As LogicADOQueryManager
        Dim Builder = Build(Conn, FinancialYears.Item(0).FinYear, RecordsToFetch)

        For i = 1 To FinancialYears.Count - 1
            Dim NextBuilder = Build(Conn, FinancialYears.Item(i).FinYear, RecordsToFetch)

            Builder.UnionAll(NextBuilder)
        Next

        Return Builder
    End Function

    Function Build(Conn As LogicDataConnection, FinancialYear As String, RecordsToFetch As Integer) As LogicADOQueryManager
        Me.FinancialYear = FinancialYear
        Dim Builder = New LogicADOQueryManager(Conn)
        Dim counter = 0

        Dim TblLst As New HashSet(Of ReportTableInfo)

        ' Tables are separated by commas, and on SQL databases each gets a READPAST hint so locked
        ' rows are skipped. For example, tables A as a and B as b give " FROM A As a WITH
        ' (READPAST) ,B As b WITH (READPAST) ".
        If TableList.Count > 0 Then Builder.FromStr.Append(" FROM ")
        For Each t In TableList
            If (counter > 0) Then
                Builder.FromStr.Append(",")
            End If

            If Conn.IsSqlDatabase Then
                Builder.FromStr.Append(t.TableName + " As " + t.Alias + " WITH (READPAST) ")
            Else
                Builder.FromStr.Append(t.TableName + " As " + t.Alias + " ")
            End If


            counter += 1
        Next


        ' Join conditions open the WHERE clause and are joined with AND, while TblLst records
        ' every table they touch.
        If TableJoins.Count > 0 Then Builder.WhereStr.Append(" WHERE ")
        counter = 0
        For Each j In TableJoins 'Joins
            If (counter > 0) Then
                Builder.WhereStr.Append(" AND ")
            End If
            Builder.WhereStr.Append(j.F1.ToStringOriginalFieldName + " = " + j.F2.ToStringOriginalFieldName)
            counter += 1
            If Not TblLst.Contains(j.F1.Parent) Then TblLst.Add(j.F1.Parent)
            If Not TblLst.Contains(j.F2.Parent) Then TblLst.Add(j.F2.Parent)
        Next

        For Each _fltr In Filters
            ' Each filter adds AND if the WHERE text already has content and starts WHERE if not,
            ' so filters work with or without joins.
            If Len(Builder.WhereStr.ToString) > 0 Then
                Builder.WhereStr.Append(" AND ")
            Else
                Builder.WhereStr.Append(" WHERE ")
            End If

            ' The filter must be built against Conn before FilterQuery and Parameters are read,
            ' and this runs again on every Build call.
            _fltr.Build(Conn)
            Builder.WhereStr.Append(_fltr.FilterQuery)

            If _fltr.Parameters IsNot Nothing Then
                For Each param In _fltr.Parameters
                    Builder.WhereStr.AddDbParemeter(New DbParameterInfo With {.Name = param.ParameterName, .Type = param.DbType, .Value = param.Value})
                Next
            End If
        Next

        ' When there is more than one table, each one must appear in a join or a WarningException
        ' is thrown; filters don't count as links, and a single table skips the check.
        If TableList.Count > 1 Then
            For Each tbl In TableList
                If Not TblLst.Contains(tbl) Then Throw New WarningException("Table '" + tbl.TableName + "[" + tbl.Alias + "]' has not been specified in where clause. Please check table linking ")
            Next
        End If

        counter = 0
        If SelectList.Count > 0 Then
            Builder.SelectStr.Append(" SELECT ")
            If Distinct Then Builder.SelectStr.Append(" DISTINCT ")
            ' The result reads SELECT DISTINCT TOP n. A RecordsToFetch of 0, as passed by the
            ' two-argument overload, adds no TOP.
            If RecordsToFetch > 0 Then Builder.SelectStr.Append(" TOP " & RecordsToFetch & " ")
        End If
        Dim hasAggr = False
        For Each _fld In SelectList
            If _fld.Aggregate <> LogicADONET.Aggregate.None Then hasAggr = True
            If (counter > 0) Then
                Builder.SelectStr.Append(",")
            End If
            Builder.SelectStr.Append(_fld.ToStringWithAlias)
            counter += 1
        Next

        counter = 0
        ' GROUP BY is written only when some field has an aggregate, and it lists every field
        ' without one, except fixed fields with a blank GroupBy. For example, Name, Sum of Amount
        ' and a fixed field with a blank GroupBy give GROUP BY Name.
        If hasAggr Then 'Group By
            For Each _fld In SelectList
                Dim GroupByStr = New StringBuilder
                If _fld.Aggregate = Global.LogicADONET.Aggregate.None Then
                    If _fld.IsFixed AndAlso Trim(_fld.GroupBy) = "" Then
                    Else
                        If (counter > 0) Then
                            Builder.GroupByStr.Append(",")
                        Else
                            Builder.GroupByStr.Append(" GROUP BY ")
                        End If

                        Builder.GroupByStr.Append(_fld.ToString)
                        counter += 1
                    End If
                End If
            Next
        End If

        ' Sorting uses the field's ToString rather than its alias, and Desc is added only for
        ' Descending.
        If OrderBYList.Count > 0 Then Builder.OrderByStr.Append(" ORDER BY ")
        Counter = 0
        For Each _ordBy In OrderBYList
            Dim OrderByStr = New StringBuilder
            If (counter > 0) Then
                Builder.OrderByStr.Append(",")
            End If

            Builder.OrderByStr.Append(_ordBy.Value.Field.ToString)
            If _ordBy.Value.Direction = Global.LogicADONET.OrderDirection.Descending Then Builder.OrderByStr.Append(" Desc ")
            counter += 1
        Next

        Return Builder
    End Function

    Function Build(Conn As LogicDataConnection, FinancialYear As String) As LogicADOQueryManager
        Return Build(Conn, FinancialYear, 0)
    End Function



    ''' <summary>
    ''' Only the references to the lists are dropped, and any later call that uses them meets
    ''' Nothing. disposedValue makes repeat calls do nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                TableList = Nothing
                TableJoins = Nothing
                Filters = Nothing
                OrderBYList = Nothing
                SelectList = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls
#End Region

End Class

''' <summary>
''' Build reads only FinYear from this class.
''' </summary>
Public Class FinYearInfo
    Property FinYear As String
    Property StartDate As Date
    Property EndTate As Date
End Class

''' <summary>
''' When IsFinYearTable is set, TableName adds the builder's FinancialYear to the stored name, so
''' Ledger with year X1 gives LedgerX1. This requires QueryBuilder to be set.
''' </summary>
Public MustInherit Class ReportTableInfo
    Private _TableName As String
    ReadOnly Property TableName As String
        Get
            If IsFinYearTable Then
                Return _TableName + QueryBuilder.FinancialYear
            Else
                Return _TableName
            End If
        End Get
    End Property
    Property IsFinYearTable As Boolean
    Property [Alias] As String
    Property QueryBuilder As ReportQueryBuilder
    Property InUse As Boolean

    ''' <summary>
    ''' IsFinYearTable is not set here, so it stays False until it is assigned.
    ''' </summary>
    Sub New(TableName As String, TableAlias As String, QueryBuilder As ReportQueryBuilder)
        _TableName = TableName
        [Alias] = TableAlias
        Me.QueryBuilder = QueryBuilder
    End Sub

End Class
