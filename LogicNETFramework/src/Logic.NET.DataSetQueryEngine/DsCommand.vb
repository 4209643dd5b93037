Imports System.Text.RegularExpressions

Namespace Logic.NET.DataSetQueryEngine

    ''' <summary>
    ''' Runs the SELECT text the dashboards build over an in-memory DataTable:
    ''' SELECT [TOP n] item {, item} FROM name [GROUP BY col {, col}] [ORDER BY col [ASC|DESC] {, ...}]
    ''' with items col [As alias], SUM(col) As alias and '' As alias. Names may be bracketed or bare
    ''' (bare names may hold spaces); columns are found case-insensitively. The FROM name is not
    ''' checked: the query always runs over the table passed in, which is left unchanged.
    ''' </summary>
    Public Class DsCommand
        Implements IDisposable

        ''' <summary>
        ''' The three shapes a SELECT item can take: a plain column copied through, SUM over a
        ''' column, and the empty-string literal '' that yields a string column holding "".
        ''' </summary>
        Private Enum ItemKind
            Column
            Sum
            Constant
        End Enum

        ''' <summary>
        ''' One parsed SELECT item. Source is the input column it reads and stays Nothing for a
        ''' Constant; Name is the output column name, taken from the alias or else from the source
        ''' column.
        ''' </summary>
        Private Class SelectItem
            Public Kind As ItemKind
            Public Source As DataColumn
            Public Name As String
        End Class

        Public Function ExecuteDatable(Query As String, Table As DataTable) As DataTable
            ' Runs of whitespace become one space, so "GROUP   BY" still matches the single-space
            ' patterns below.
            Dim Text As String = Regex.Replace(Query, "\s+", " ").Trim
            ' Keywords are searched in the masked copy but cut from Text. This works because Mask
            ' keeps every position, so a bracketed name such as [Sales From Shop] cannot be taken
            ' for FROM.
            Dim Masked As String = Mask(Text)
            Dim MFrom As Match = Regex.Match(Masked, "\bFROM\b", RegexOptions.IgnoreCase)
            Dim MSelect As Match = Regex.Match(Masked, "^SELECT\b", RegexOptions.IgnoreCase)
            If Not MSelect.Success OrElse Not MFrom.Success Then Throw New ArgumentException("Invalid query: " & Query)
            Dim MGroup As Match = Regex.Match(Masked, "\bGROUP BY\b", RegexOptions.IgnoreCase)
            Dim MOrder As Match = Regex.Match(Masked, "\bORDER BY\b", RegexOptions.IgnoreCase)
            Dim EndFrom As Integer = If(MGroup.Success, MGroup.Index, If(MOrder.Success, MOrder.Index, Text.Length))
            Dim EndGroup As Integer = If(MOrder.Success, MOrder.Index, Text.Length)

            Dim SelectText As String = Text.Substring(MSelect.Length, MFrom.Index - MSelect.Length).Trim
            Dim Top As Integer = -1
            ' TOP must be followed by a space, so "TOP 5 Col" gives Top = 5 and leaves "Col". TOP
            ' 0 empties the result.
            Dim MTop As Match = Regex.Match(SelectText, "^TOP\s+(\d+)\s", RegexOptions.IgnoreCase)
            If MTop.Success Then
                Top = CInt(MTop.Groups(1).Value)
                SelectText = SelectText.Substring(MTop.Length)
            End If

            Dim Items As New List(Of SelectItem)
            For Each Part As String In SplitList(SelectText)
                Items.Add(ParseItem(Part, Table))
            Next
            Dim GroupCols As New List(Of DataColumn)
            If MGroup.Success Then
                For Each Part As String In SplitList(Text.Substring(MGroup.Index + MGroup.Length, EndGroup - MGroup.Index - MGroup.Length))
                    Dim Col As DataColumn = FindColumn(Table, Part)
                    ' A column listed twice in GROUP BY is kept once, so the group key does not
                    ' repeat it.
                    If Not GroupCols.Contains(Col) Then GroupCols.Add(Col)
                Next
            End If

            ' Output columns are added in item order, so column i of Result is always Items(i);
            ' FillGroups and SortRows rely on this.
            Dim Result As New DataTable("Result")
            For Each Item As SelectItem In Items
                Select Case Item.Kind
                    Case ItemKind.Column : Result.Columns.Add(Item.Name, Item.Source.DataType)
                    Case ItemKind.Constant : Result.Columns.Add(Item.Name, GetType(String))
                    Case ItemKind.Sum : Result.Columns.Add(Item.Name, SumType(Item.Source.DataType))
                End Select
            Next

            ' A SUM with no GROUP BY treats the whole table as one group, so SELECT SUM(Amt) As T
            ' FROM x returns one row.
            If MGroup.Success OrElse Items.Exists(Function(i) i.Kind = ItemKind.Sum) Then
                FillGroups(Table, Items, GroupCols, Result)
            Else
                For Each Row As DataRow In Table.Rows
                    Dim NewRow As DataRow = Result.NewRow
                    For i As Integer = 0 To Items.Count - 1
                        NewRow(i) = If(Items(i).Kind = ItemKind.Constant, CObj(""), Row(Items(i).Source))
                    Next
                    Result.Rows.Add(NewRow)
                Next
            End If

            ' Sorting happens before TOP, so TOP 3 with ORDER BY Amt DESC keeps the three largest.
            If MOrder.Success Then SortRows(Result, Items, Text.Substring(MOrder.Index + MOrder.Length))
            If Top >= 0 Then
                While Result.Rows.Count > Top
                    Result.Rows.RemoveAt(Result.Rows.Count - 1)
                End While
            End If
            ' Leaves every result row Unchanged, so callers see no pending additions.
            Result.AcceptChanges()
            Return Result
        End Function

        ''' <summary>One output row per distinct key (DBNull keys form one group), in first-seen order.</summary>
        Private Sub FillGroups(Table As DataTable, Items As List(Of SelectItem), GroupCols As List(Of DataColumn), Result As DataTable)
            ' As in SQL, a plain column outside GROUP BY has no single value per group, so it is
            ' rejected before any row is read.
            For Each Item As SelectItem In Items
                If Item.Kind = ItemKind.Column AndAlso Not GroupCols.Contains(Item.Source) Then
                    Throw New ArgumentException("Column '" & Item.Source.ColumnName & "' is not in the GROUP BY list")
                End If
            Next
            Dim Groups As New Dictionary(Of String, DataRow)
            Dim Sums As New Dictionary(Of DataRow, Decimal?())
            For Each Row As DataRow In Table.Rows
                Dim Key As New System.Text.StringBuilder
                For Each Col As DataColumn In GroupCols
                    ' Each value ends with Chr(1), and a DBNull is a bare Chr(0). So null and ""
                    ' stay apart: "A" then null gives "A" Chr(1) Chr(0), while "A" then "" gives
                    ' "A" Chr(1) Chr(1).
                    Key.Append(If(IsDBNull(Row(Col)), Chr(0), Row(Col).ToString & Chr(1)))
                Next
                Dim Target As DataRow = Nothing
                If Not Groups.TryGetValue(Key.ToString, Target) Then
                    Target = Result.NewRow
                    For i As Integer = 0 To Items.Count - 1
                        ' The first row of a group fills the grouped columns; the other rows of
                        ' that group have the same key text.
                        If Items(i).Kind = ItemKind.Column Then Target(i) = Row(Items(i).Source)
                        If Items(i).Kind = ItemKind.Constant Then Target(i) = ""
                    Next
                    Result.Rows.Add(Target)
                    Groups.Add(Key.ToString, Target)
                    ' One nullable slot per item. A slot stays Nothing until a non-null value is
                    ' added, which is how an all-null group yields DBNull and not 0.
                    Sums.Add(Target, New Decimal?(Items.Count - 1) {})
                End If
                For i As Integer = 0 To Items.Count - 1
                    If Items(i).Kind = ItemKind.Sum AndAlso Not IsDBNull(Row(Items(i).Source)) Then
                        ' Values are added as Decimal whatever the column type, then written back
                        ' to the column SumType chose.
                        Sums(Target)(i) = Sums(Target)(i).GetValueOrDefault + CDec(Row(Items(i).Source))
                    End If
                Next
            Next
            ' With no input rows and no GROUP BY, one row is still returned with DBNull sums, as
            ' an SQL aggregate over an empty table does. With GROUP BY, an empty table gives no
            ' rows.
            If Groups.Count = 0 AndAlso GroupCols.Count = 0 Then Result.Rows.Add(Result.NewRow) : Sums.Add(Result.Rows(0), New Decimal?(Items.Count - 1) {})
            For Each Pair In Sums
                For i As Integer = 0 To Items.Count - 1
                    If Items(i).Kind = ItemKind.Sum Then Pair.Key(i) = If(Pair.Value(i).HasValue, CObj(Pair.Value(i).Value), DBNull.Value)
                Next
            Next
        End Sub

        Private Sub SortRows(Result As DataTable, Items As List(Of SelectItem), OrderText As String)
            Dim Keys As New List(Of KeyValuePair(Of Integer, Boolean))
            For Each Part As String In SplitList(OrderText)
                Dim Descending As Boolean = False
                ' A trailing ASC or DESC is peeled off; without either, the sort is ascending.
                Dim M As Match = Regex.Match(Part, "\s+(ASC|DESC)$", RegexOptions.IgnoreCase)
                If M.Success Then
                    Descending = M.Groups(1).Value.ToUpper = "DESC"
                    Part = Part.Substring(0, M.Index)
                End If
                Dim Name As String = Unbracket(Part)
                ' The output name, such as an alias, is tried first; the source column name is the
                ' fallback, so ORDER BY Amt works even when the SELECT list says SUM(Amt) As
                ' Total.
                Dim Index As Integer = Result.Columns.IndexOf(Name)
                If Index < 0 Then Index = Items.FindIndex(Function(i) i.Source IsNot Nothing AndAlso String.Equals(i.Source.ColumnName, Name, StringComparison.OrdinalIgnoreCase))
                If Index < 0 Then Throw New ArgumentException("ORDER BY column '" & Name & "' is not in the SELECT list")
                Keys.Add(New KeyValuePair(Of Integer, Boolean)(Index, Descending))
            Next
            ' Row values are copied out before Rows.Clear, because clearing discards the rows and
            ' their data.
            Dim Rows As New List(Of Object())
            For Each Row As DataRow In Result.Rows
                Rows.Add(Row.ItemArray)
            Next
            Dim Sorted = Rows.Select(Function(r, n) New With {.Row = r, .N = n}).ToList
            Sorted.Sort(Function(a, b)
                            For Each K In Keys
                                Dim c As Integer = CompareValues(a.Row(K.Key), b.Row(K.Key))
                                If c <> 0 Then Return If(K.Value, -c, c)
                            Next
                            ' List.Sort is not stable, so the original position breaks ties and
                            ' equal rows keep their input order.
                            Return a.N.CompareTo(b.N)
                        End Function)
            Result.Rows.Clear()
            For Each R In Sorted
                Result.Rows.Add(R.Row)
            Next
        End Sub

        Private Shared Function CompareValues(a As Object, b As Object) As Integer
            ' DBNull ranks below every value, so nulls come first ascending and last descending.
            ' Non-null values must be IComparable and of matching type.
            If IsDBNull(a) Then Return If(IsDBNull(b), 0, -1)
            If IsDBNull(b) Then Return 1
            Return CType(a, IComparable).CompareTo(b)
        End Function

        ''' <summary>
        ''' Decimal and Double keep their type; Short and Integer sum into Integer; anything else,
        ''' such as Long or Single, sums into Double.
        ''' </summary>
        Private Shared Function SumType(Source As Type) As Type
            If Source Is GetType(Decimal) OrElse Source Is GetType(Double) Then Return Source
            If Source Is GetType(Short) OrElse Source Is GetType(Integer) Then Return GetType(Integer)
            Return GetType(Double)
        End Function

        Private Function ParseItem(Part As String, Table As DataTable) As SelectItem
            Dim Masked As String = Mask(Part)
            ' RightToLeft finds the last " As ", and the mask hides one inside brackets, so "[Sale
            ' As Of] As D" splits before D.
            Dim MAs As Match = Regex.Match(Masked, "\sAs\s", RegexOptions.IgnoreCase Or RegexOptions.RightToLeft)
            Dim Expr As String = If(MAs.Success, Part.Substring(0, MAs.Index).Trim, Part)
            Dim MSum As Match = Regex.Match(Expr, "^SUM\s*\((.*)\)$", RegexOptions.IgnoreCase)
            Dim Item As New SelectItem
            ' Only the exact literal '' is a constant; any other quoted text is looked up as a
            ' column name and fails.
            If Expr = "''" Then
                Item.Kind = ItemKind.Constant
            ElseIf MSum.Success Then
                Item.Kind = ItemKind.Sum
                Item.Source = FindColumn(Table, MSum.Groups(1).Value)
            Else
                Item.Kind = ItemKind.Column
                Item.Source = FindColumn(Table, Expr)
            End If
            If MAs.Success Then
                Item.Name = Unbracket(Part.Substring(MAs.Index + MAs.Length))
            ElseIf Item.Source IsNot Nothing Then
                Item.Name = Item.Source.ColumnName
            Else
                ' A constant has no source column to name it, so an alias is required.
                Throw New ArgumentException("'' needs an alias")
            End If
            Return Item
        End Function

        Private Shared Function FindColumn(Table As DataTable, Name As String) As DataColumn
            ' The DataColumnCollection indexer falls back to a case-insensitive match and returns
            ' Nothing when no column matches.
            Dim Col As DataColumn = Table.Columns(Unbracket(Name))
            If Col Is Nothing Then Throw New ArgumentException("Column '" & Unbracket(Name) & "' does not belong to table " & Table.TableName)
            Return Col
        End Function

        Private Shared Function Unbracket(Name As String) As String
            Name = Name.Trim
            ' Brackets are removed only when they open and close the name; a lone "[" stays part
            ' of it.
            If Name.StartsWith("[") AndAlso Name.EndsWith("]") Then Name = Name.Substring(1, Name.Length - 2)
            Return Name
        End Function

        ''' <summary>Splits on the commas that stand outside brackets and quotes; empty parts are dropped.</summary>
        Private Shared Function SplitList(Text As String) As List(Of String)
            Dim Parts As New List(Of String)
            Dim Masked As String = Mask(Text)
            Dim Start As Integer = 0
            ' The loop runs one past the end so the text after the last comma is still emitted.
            For i As Integer = 0 To Masked.Length
                If i = Masked.Length OrElse Masked(i) = ","c Then
                    ' Positions found in the masked text index the original text, since both have
                    ' the same length, so bracketed commas stay inside one part.
                    Dim Part As String = Text.Substring(Start, i - Start).Trim
                    If Part <> "" Then Parts.Add(Part)
                    Start = i + 1
                End If
            Next
            Return Parts
        End Function

        ''' <summary>The text with whatever stands inside [..] or '..' blanked out, so keywords and commas there are not seen.</summary>
        Private Shared Function Mask(Text As String) As String
            Dim Chars As Char() = Text.ToCharArray
            ' Closing holds the character that ends the current bracket or quote, and Nothing
            ' (Chr(0)) when outside one. An opener with no closer masks everything after it.
            Dim Closing As Char = Nothing
            For i As Integer = 0 To Chars.Length - 1
                If Closing <> Nothing Then
                    ' The delimiters themselves are kept and only the characters between them
                    ' become "_", so "''" stays as it is and ParseItem can still see it.
                    If Chars(i) = Closing Then Closing = Nothing Else Chars(i) = "_"c
                ElseIf Chars(i) = "["c Then
                    Closing = "]"c
                ElseIf Chars(i) = "'"c Then
                    Closing = "'"c
                End If
            Next
            Return New String(Chars)
        End Function

        ''' <summary>
        ''' The command holds no unmanaged resources; Dispose exists so callers can use a Using
        ''' block.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
