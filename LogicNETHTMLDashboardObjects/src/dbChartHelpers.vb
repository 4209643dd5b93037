' Turns a DataTable into a grid of summed chart points keyed by label and series. Consolidate
' first calls PrepareConsolidator to take the label, series and value columns from the attached
' chart's definition, falls back to column positions when none are named, cuts pie-like charts to
' one value column sorted in descending order, and then adds each row's values into Points while
' tracking MaxValue. ConsolidatedDataTable is a separate path: it builds a SQL GROUP BY statement
' over the table's own columns and runs it through DsCommand.
Imports System.Text
Imports Logic.NET.DataSetQueryEngine
Public Class dbChartHelpers

End Class
Public Class ClasChartDataConsolidator
    ''' <summary>
    ''' Column whose cell value becomes the point label.
    ''' </summary>
    Public Property LabelCol As String
    ''' <summary>
    ''' Column whose cell value splits the rows into separate series; when empty, each value column
    ''' becomes its own series.
    ''' </summary>
    Public Property SeriesCol As String
    ''' <summary>
    ''' Comma-separated list of value column names; names not found in the table are dropped in
    ''' Consolidate.
    ''' </summary>
    Public Property ValueCols As String
    Public Property Sort As String
    Public ReadOnly Property Points As ChartPointsInfo

    ''' <summary>
    ''' When Nothing, PrepareConsolidator leaves the column properties as set, and Consolidate uses
    ''' them or its positional fallback.
    ''' </summary>
    Friend Property BaseChart As dbChart

    ''' <summary>
    ''' Holds one entry per SeriesDef, in the same order as ValueCols, only when the chart uses
    ''' value series.
    ''' </summary>
    Public Property SeriesTypes As List(Of dbChart.SeriesType)

    ''' <summary>
    ''' A Pie chart takes its label from the first SeriesDef (when that is a field) and its values
    ''' from the y-axis field. Other charts take the label from the x axis; with no SeriesDef the y
    ''' axis is the single value column; with value series every SeriesDef field becomes a value
    ''' column (for example "Sales,Cost"); otherwise the first SeriesDef is the series column. Blank
    ''' names leave earlier values in place.
    ''' </summary>
    Private Sub PrepareConsolidator(ByVal DataSource As DataTable)
        Dim nDataRow As Integer = DataSource.Rows.Count
        SeriesTypes.Clear()

        If BaseChart IsNot Nothing Then
            If BaseChart.ChartTypeInternal = dbChartBase.dbChartType.Pie Then
                If BaseChart.SeriesDef.Count > 0 Then
                    If BaseChart.SeriesDef(0).FieldType = dbChart.SeriesFieldType.Field Then
                        LabelCol = BaseChart.SeriesDef(0).FieldName
                        If Trim(BaseChart.yAxisFieldName) <> "" Then
                            ValueCols = BaseChart.yAxisFieldName
                        End If
                    End If
                End If
            Else
                If Trim(BaseChart.xAxisFieldName) <> "" Then LabelCol = BaseChart.xAxisFieldName
                If BaseChart.SeriesDef.Count = 0 Then 'Single Series chart, Bar, Column, PIE, Donut
                    If Trim(BaseChart.yAxisFieldName) <> "" Then ValueCols = BaseChart.yAxisFieldName
                Else
                    If BaseChart.IsValueSeries Then
                        SeriesTypes.Clear()
                        ValueCols = ""
                        For Each SeriesDef In BaseChart.SeriesDef
                            If Trim(ValueCols) <> "" Then ValueCols &= ","
                            ValueCols &= SeriesDef.FieldName
                            SeriesTypes.Add(SeriesDef.Type)
                        Next
                    Else
                        If Trim(BaseChart.yAxisFieldName) <> "" Then ValueCols = BaseChart.yAxisFieldName
                        SeriesCol = BaseChart.SeriesDef(0).FieldName

                    End If

                End If

            End If
        End If
    End Sub

    Public Sub Consolidate(Dt As DataTable)
        PrepareConsolidator(Dt)
        For Each DRRow In Dt.Rows
            For Each Col As DataColumn In Dt.Columns
                ' Replaces CR+LF in any cell with a space, which changes the caller's table in
                ' place; a lone LF is left as it is.
                If (DRRow(Col.ColumnName) & "").ToString.Contains(vbNewLine) Then DRRow(Col.ColumnName) = Replace((DRRow(Col.ColumnName) & ""), vbNewLine, " ", 1, -1, CompareMethod.Text)
            Next
        Next

        Dim ValCols As New List(Of String)
        Me._Points = New ChartPointsInfo
        If Trim(ValueCols) <> "" Then
            For Each Cln As String In Split(ValueCols, ",")
                If Dt.Columns.Contains(Trim(Cln)) Then ValCols.Add(Trim(Cln))
            Next
        Else
            ' Positional fallback: for example, Region, Year, Sales and Cost give label Region,
            ' series Year and values Sales and Cost; a table of two columns or fewer takes every
            ' column after the first as a value column.
            If Dt.Columns.Count > 2 Then 'Means Label / Series Col Name & valuecols are not supplied
                If Trim(LabelCol) = "" Then LabelCol = Dt.Columns(0).ColumnName
                If Trim(SeriesCol) = "" Then SeriesCol = Dt.Columns(1).ColumnName
                For ColNo As Integer = 2 To Dt.Columns.Count - 1
                    ValCols.Add(Dt.Columns(ColNo).ColumnName)
                Next
            Else
                For ColNo As Integer = 1 To Dt.Columns.Count - 1
                    ValCols.Add(Dt.Columns(ColNo).ColumnName)
                Next
            End If
        End If

        ' For a table like Name, Amount this makes Name the label, because neither label nor
        ' series was set.
        If Trim(LabelCol) = "" AndAlso SeriesCol = "" Then LabelCol = Dt.Columns(0).ColumnName

        If BaseChart IsNot Nothing Then
            ' Pie-like charts drop the series column and keep only the first value column, so at
            ' least one value column must exist at this point.
            If BaseChart.ChartType = dbChartBase.dbChartType.Pie OrElse
                BaseChart.ChartType = dbChartBase.dbChartType.SemiPie OrElse
                BaseChart.ChartType = dbChartBase.dbChartType.doughnut OrElse
                BaseChart.ChartType = dbChartBase.dbChartType.funnel OrElse
                BaseChart.ChartType = dbChartBase.dbChartType.pyramid Then
                SeriesCol = ""
                Dim YField As String = Trim(ValCols(0))
                ValCols.Clear()
                ValCols.Add(YField)

                ' Rows are fed in largest-first order; if the sort fails (for example, on an
                ' awkward column name), the error is swallowed and the original order is kept.
                Try
                    Dt.DefaultView.Sort = YField & " Desc "
                    Dt = Dt.DefaultView.ToTable
                Catch ex As Exception

                End Try

            End If
        End If

        For nRow As Integer = 0 To Dt.Rows.Count - 1
            Dim DR As DataRow = Dt.Rows(nRow)

            ' Series mode adds the first value column into the point (label, series value); Val
            ' reads a leading number and gives 0 for text, so rows (East, 2023, 10) and (East,
            ' 2023, 5) give Points("East", "2023") = 15.
            If Trim(SeriesCol) <> "" Then
                Dim ColField As String = Trim(ValCols(0))
                If Trim(LabelCol) = "" Then
                    Me._Points("", DR(Trim(SeriesCol))) += Val(DR(Trim(ColField)) & "")
                    ' MaxValue follows the largest running total, not the largest single cell.
                    If Me._Points("", DR(Trim(SeriesCol))) > Me._Points.MaxValue Then Me._Points.MaxValue = Me._Points("", DR(Trim(SeriesCol)))
                Else
                    Me._Points((DR(LabelCol) & ""), ((DR(Trim(SeriesCol)) & ""))) += Val(DR(Trim(ColField)) & "")
                    If Me._Points((DR(LabelCol) & ""), ((DR(Trim(SeriesCol)) & ""))) > Me._Points.MaxValue Then Me._Points.MaxValue = Me._Points((DR(LabelCol) & ""), ((DR(Trim(SeriesCol)) & "")))
                End If
            Else

                ' Without a series column, each value column is its own series keyed by the column
                ' name, for example Points("A", "Sales") and Points("A", "Cost").
                For Each ColField As String In ValCols
                    If Trim(LabelCol) = "" Then
                        Me._Points("", Trim(ColField)) += Val(DR(Trim(ColField)) & "")
                        If Me._Points("", Trim(ColField)) > Me._Points.MaxValue Then Me._Points.MaxValue = Me._Points("", Trim(ColField))
                    Else
                        Me._Points((DR(LabelCol)), Trim(ColField)) += Val(DR(Trim(ColField)) & "")
                        If Me._Points((DR(LabelCol)), Trim(ColField)) > Me._Points.MaxValue Then Me._Points.MaxValue = Me._Points((DR(LabelCol)), Trim(ColField))
                    End If
                Next
            End If
        Next
    End Sub

    Public Sub ConsolidateForSyncfusionChart(Dt As DataTable)
        Dim lstHeaderColValues As New List(Of StringBuilder)
    End Sub
    Sub New(ByVal c As dbChartBase)
        Me.SeriesTypes = New List(Of dbChart.SeriesType)
    End Sub
    ''' <summary>
    ''' Non-numeric columns are both selected and grouped, and the numeric ones are summed under
    ''' their own names. For example, Region (String) and Qty (Int32) give "SELECT Region,SUM(Qty)
    ''' As Qty FROM data GROUP BY Region ORDER BY Region". Columns named SNO_, S.NO., SNO. or SNO
    ''' (in any case) are left out, and types outside the six listed, such as Long or Single, count
    ''' as grouping columns.
    ''' </summary>
    Friend Function ConsolidatedDataTable(Dt As DataTable) As DataTable
        Dim DT1 As DataTable = Dt
        ' The query refers to the table by name, so an unnamed table is renamed "data"; this
        ' renames the caller's table too.
        If DT1.TableName = "" Then DT1.TableName = "data"
        Dim SB As New StringBuilder
        Dim SBValueCols As New StringBuilder
        Dim SBGroupCols As New StringBuilder
        For Each DColumn As DataColumn In DT1.Columns
            If DColumn.ColumnName.ToUpper <> "SNO_" AndAlso DColumn.ColumnName.ToUpper <> "S.NO." AndAlso DColumn.ColumnName.ToUpper <> "SNO." AndAlso DColumn.ColumnName.ToUpper <> "SNO" Then
                If DColumn.DataType IsNot GetType(Integer) AndAlso DColumn.DataType IsNot GetType(Short) AndAlso DColumn.DataType IsNot GetType(Int32) AndAlso DColumn.DataType IsNot GetType(Decimal) AndAlso DColumn.DataType IsNot GetType(Double) AndAlso DColumn.DataType IsNot GetType(Int16) Then
                    If SBValueCols.Length > 0 Then SBValueCols.Append(",")
                    SBValueCols.Append(DColumn.ColumnName)

                    If SBGroupCols.Length > 0 Then SBGroupCols.Append(",")
                    SBGroupCols.Append(DColumn.ColumnName)
                End If
            End If

        Next
        For Each DColumn As DataColumn In DT1.Columns
            If DColumn.ColumnName.ToUpper <> "SNO_" AndAlso DColumn.ColumnName.ToUpper <> "S.NO." AndAlso DColumn.ColumnName.ToUpper <> "SNO." AndAlso DColumn.ColumnName.ToUpper <> "SNO" Then
                If DColumn.DataType Is GetType(Integer) OrElse DColumn.DataType Is GetType(Short) OrElse DColumn.DataType Is GetType(Int32) OrElse DColumn.DataType Is GetType(Decimal) OrElse DColumn.DataType Is GetType(Double) OrElse DColumn.DataType Is GetType(Int16) Then
                    If SBValueCols.Length > 0 Then SBValueCols.Append(",")
                    SBValueCols.Append("SUM(" & DColumn.ColumnName & ") As " & DColumn.ColumnName)
                End If
            End If
        Next
        SB.Append("SELECT " & SBValueCols.ToString)
        SB.AppendLine(" FROM " & DT1.TableName)
        SB.AppendLine(" GROUP BY " & SBGroupCols.ToString)
        SB.AppendLine(" ORDER BY " & SBGroupCols.ToString)
        DT1 = ExecuteQuery(SB.ToString, DT1)
        Return DT1
    End Function
    Private Function ExecuteQuery(ByVal Query As String, ByVal DtTable As DataTable) As DataTable

        ' The Using block disposes the DsCommand once the result table is returned.
        Using Ds As New DsCommand()
            Return Ds.ExecuteDatable(Query, DtTable)
        End Using


    End Function
End Class
