Imports System.Runtime.CompilerServices
Imports Logic.NET.DataSetQueryEngine

Namespace LogicADONET

    Public Module DataTableExtensions

        ''' <summary>
        ''' The rows that pass Filter (a DataTable.Select expression), grouped by the comma list
        ''' GroupColumns ("" gives one total row), with each column of the comma list SumColumns
        ''' summed under its own name. No row passes: no row comes back.
        ''' </summary>
        <Extension>
        Public Function Consolidate(ByVal Dt As DataTable, ByVal GroupColumns As String, ByVal SumColumns As String, Optional ByVal Reserved As String = "", Optional ByVal Filter As String = "") As DataTable
            Dim Source As DataTable = Dt.Clone
            For Each Row As DataRow In Dt.Select(Filter)
                Source.ImportRow(Row)
            Next
            Dim Keys As String() = GroupColumns.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
            Dim Items As New List(Of String)(Keys.Select(Function(k) "[" & k.Trim & "]"))
            Items.AddRange(SumColumns.Split({","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(c) "SUM([" & c.Trim & "]) As [" & c.Trim & "]"))
            Dim Sql As String = "SELECT " & String.Join(", ", Items) & " FROM data"
            If Keys.Length > 0 Then Sql &= " GROUP BY " & String.Join(", ", Keys.Select(Function(k) "[" & k.Trim & "]"))
            Dim Result As DataTable
            Using Cmd As New DsCommand
                Result = Cmd.ExecuteDatable(Sql, Source)
            End Using
            If Source.Rows.Count = 0 Then Result.Rows.Clear()
            Return Result
        End Function

    End Module

End Namespace
