' Renders a data table as a Syncfusion Essential JS pivot grid. Build picks a stylesheet, asks
' GenScript for the client script and ToHTML for the host markup, then copies all of them onto
' BaseChart when one is set. GenScript consolidates DataSource, serializes it through GetJson into
' a pivotData variable, writes the grid options, and closes with the dataSource block built by
' PrepareData and GetDataArrays. GetJson must run before GetDataArrays because it sets
' VarDateFound, which GetColumnFormat reads to decide whether date columns get date grouping.
' ErrorMessage is shared state: GenScript sets it on failure, and ToHTML then emits an error div
' instead of the grid host.
Option Explicit On
Imports Logic.NET.DataSetQueryEngine
Imports System.Text


<Serializable>
Public Class SyncfusionPivotTable
    Inherits dbChartBase


    Private TempSeriesType As New List(Of dbChart.SeriesType)


    ''' <summary>
    ''' Parent is taken from BaseChart first so that ToHTML sees it and skips the column wrapper
    ''' when the grid is embedded.
    ''' </summary>
    Public Overrides Sub Build()
        If BaseChart IsNot Nothing Then
            If Parent Is Nothing Then Parent = BaseChart.Parent
        End If

        LstJSFiles.Clear()
        LstJSFiles.Clear()
        ' An empty or null PivotTheme falls back to the flat-azure stylesheet; otherwise the
        ' trimmed theme name becomes a folder in the stylesheet path.
        If Not String.IsNullOrEmpty(PivotTheme) Then

            LstJSFiles.Add("<link href=""<<DOMAIN>>/16.1.0.37/js/web/" & Trim(PivotTheme) & "/ej.web.all.min.css"" rel=""stylesheet"">")
        Else
            LstJSFiles.Add("<link href=""<<DOMAIN>>/16.1.0.37/js/web/flat-azure/ej.web.all.min.css"" rel=""stylesheet"">")
        End If

        ' ErrorMessage is cleared before GenScript so that a failure from an earlier Build does
        ' not carry into this one's markup.
        ErrorMessage = ""
        Script = GenScript()
        If Trim(ErrorMessage) = "" Then
            FunctionCall = functionID & "();"
        Else
            FunctionCall = ""
        End If

        FunctionCall = ""
        HTML = ToHTML()

        ' The built pieces, including the same LstJSFiles list object, are handed to BaseChart so
        ' it renders them in place of its own.
        If BaseChart IsNot Nothing Then
            BaseChart.HTML = HTML
            BaseChart.Script = Script
            BaseChart.FunctionCall = FunctionCall
            BaseChart.LstJSFiles = LstJSFiles
        End If
    End Sub

    ''' <summary>
    ''' On error the message goes into a div whose id carries an _error suffix; otherwise an empty
    ''' div with the bare ID is the element the ejPivotGrid call targets. Without a Parent, either
    ''' div is wrapped in a col-md-3 col-sm-6 layout column.
    ''' </summary>
    Private Function ToHTML() As String
        Dim StrHTML As New StringBuilder
        If Trim(ErrorMessage) <> "" Then
            StrHTML.AppendLine("<div id=""" & ID & "_error"" class=""height-sm"" style=""padding: 0px; position: relative;"">")
            StrHTML.AppendLine(ErrorMessage)
            StrHTML.AppendLine("</div>")
        Else
            StrHTML.AppendLine("<div id=""" & ID & """ class=""height-sm"" style=""padding: 0px; position: relative;"">")
            StrHTML.AppendLine("</div>")
        End If

        Dim FinalHTML = StrHTML.ToString
        If Parent Is Nothing Then
            FinalHTML = "<div class=""col-md-3 col-sm-6"">" & vbNewLine & StrHTML.ToString & "</div>"
        End If
        Return FinalHTML
    End Function

    ''' <summary>
    ''' Returns the whole document-ready script, or an empty string with ErrorMessage set when
    ''' DataSource is missing, has no rows, or any step throws.
    ''' </summary>
    Private Function GenScript() As String
        Try
            If DataSource Is Nothing OrElse DataSource.Rows.Count = 0 Then
                ErrorMessage = "Not Data Available"
                Return ""
            End If
            Dim StrScript As New StringBuilder
            '1. Prepare Pivot Column in Extended Properties
            Dim DtPivotColumn As New Dictionary(Of String, Dictionary(Of String, Object))
            ' PIVOTTYPE marks are copied out before consolidation so they can be put back on
            ' same-named columns of the table Consolidator returns. A missing mark reads as
            ' Nothing and fails the test, and a throw only skips that column.
            For Each DcCol As DataColumn In DataSource.Columns
                Try
                    If DcCol.ExtendedProperties("PIVOTTYPE") = 1 Then
                        If DtPivotColumn.ContainsKey(DcCol.ColumnName) = False Then DtPivotColumn.Add(DcCol.ColumnName, New Dictionary(Of String, Object))
                        DtPivotColumn(DcCol.ColumnName).Add("PIVOTTYPE", 1)
                    End If
                Catch ex As Exception

                End Try

            Next


            ' DataSource is replaced by the consolidated table, so the JSON, the field lists and
            ' any later Build all use it.
            DataSource = Consolidator.ConsolidatedDataTable(DataSource)


            For Each DcCol As DataColumn In DataSource.Columns
                Try


                    If DtPivotColumn.ContainsKey(DcCol.ColumnName) = True Then
                        For Each DtPiv In DtPivotColumn(DcCol.ColumnName)
                            ' Add throws if the column already carries the key, and the catch then
                            ' leaves the existing value in place.
                            DcCol.ExtendedProperties.Add(DtPiv.Key, DtPiv.Value)
                        Next
                    End If

                Catch ex As Exception

                End Try
            Next

            ' GetJson yields a JavaScript array literal in which dates are new Date(...)
            ' expressions, so it is written straight into the script rather than as a quoted
            ' string. This call also sets VarDateFound for GetColumnFormat.
            VarDataSourceStr = "var pivotData= ej.parseJSON(" & GetJson(DataSource) & ");"

            ' Each option line below ends with a comma because the dataSource block from
            ' PrepareData is always appended last. The two closing lines end the option object
            ' with the ejPivotGrid call, and then the jQuery ready handler.
            StrScript.AppendLine("$(function () {")
            StrScript.AppendLine(VarDataSourceStr)
            StrScript.AppendLine("$(""#" & ID & """).ejPivotGrid(")

            StrScript.AppendLine("{")


            If EnableToolTip Then
                StrScript.AppendLine("enableToolTipAnimation : true,")
                StrScript.AppendLine("enableToolTip : true,")
            Else
                StrScript.AppendLine("enableToolTipAnimation: false,")
                StrScript.AppendLine("enableToolTip:false,")
            End If
            If HideColGrandTotal Then
                StrScript.AppendLine("enableColumnGrandTotal: false,")
            Else
                StrScript.AppendLine("enableColumnGrandTotal: true,")
            End If

            If HideRowGrandTotal Then
                StrScript.AppendLine("enableRowGrandTotal: false,")
            Else
                StrScript.AppendLine("enableRowGrandTotal: true,")
            End If
            If AllowFiltering Then
                StrScript.AppendLine("enableAdvancedFilter: true,")
                StrScript.AppendLine("enableGroupingBar: true,")
            Else
                StrScript.AppendLine("enableAdvancedFilter: false,")
                StrScript.AppendLine("enableGroupingBar: false,")

            End If
            If ColumnResizing Then
                StrScript.AppendLine("enableColumnResizing : true,")
            Else
                StrScript.AppendLine("enableColumnResizing : false,")
            End If
            ' Matching ignores case; a value outside the four cases adds no layout option, so the
            ' grid's default layout applies.
            If Not String.IsNullOrEmpty(PivotAppearence) Then
                Select Case PivotAppearence.ToLower
                    Case "normal layout"
                        StrScript.AppendLine("layout: ej.PivotGrid.Layout.Normal,")
                    Case "no summaries layout"
                        StrScript.AppendLine("layout: ej.PivotGrid.Layout.NoSummaries,")

                    Case "excel-like layout"
                        StrScript.AppendLine("layout: ej.PivotGrid.Layout.ExcelLikeLayout,")

                    Case "top summary layout"
                        StrScript.AppendLine("layout: ej.PivotGrid.Layout.NormalTopSummary,")
                End Select

            End If

            StrScript.AppendLine(PrepareData())
            StrScript.AppendLine("});")
            StrScript.AppendLine("});")

            Return StrScript.ToString
        Catch ex As Exception
            ErrorMessage = "Not Data Available"
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' An instance without an ID gets c_ followed by the 32 hex digits of a new GUID, so several
    ''' grids on one page get distinct element ids.
    ''' </summary>
    Public Sub New()
        If Trim(_ID) = "" Then
            _ID = "c_" & Guid.NewGuid.ToString("N")
        End If
    End Sub

    ''' <summary>
    ''' Holds the pivotData declaration from the last GenScript run.
    ''' </summary>
    Dim VarDataSourceStr As String
    Private Function PrepareData() As String
        Dim StrData = New StringBuilder

        StrData.AppendLine(GetDataArrays())
        Return StrData.ToString
    End Function

    ''' <summary>
    ''' Sorts columns onto the values, rows and columns axes. For example, non-numeric columns
    ''' Region, Product and Year with no PIVOTTYPE marks give LastRowIndex 1, so the rows are Region
    ''' and Product, and the While loop resumes at I = 2 to put Year in columns. A single
    ''' non-numeric column lands in columns and leaves rows empty; with no non-numeric columns both
    ''' axes are empty.
    ''' </summary>
    Private Function GetDataArrays() As String
        Dim StrData = New StringBuilder
        Dim StrScript = New StringBuilder
        Dim StrAxis = New StringBuilder, StrRow = New StringBuilder, StrCol = New StringBuilder, StrSummaries = New StringBuilder, StrDrilldown = New StringBuilder


        Dim StrAggregate = New StringBuilder
        Dim AllNumericColumns As Dictionary(Of String, String) = New Dictionary(Of String, String)
        Dim AllDateTimeColumns As Dictionary(Of String, String) = New Dictionary(Of String, String)
        Dim StrGroupData As New StringBuilder
        Dim DtPivotRows As Dictionary(Of String, String) = New Dictionary(Of String, String)

        For Each DcCol As DataColumn In DataSource.Columns


            ' None of these three names equals SNO, so the inner test is always true, and such
            ' serial-number columns are left out of every axis.
            If DcCol.ColumnName.ToUpper = "SNO_" OrElse DcCol.ColumnName.ToUpper = "S.NO." OrElse DcCol.ColumnName.ToUpper = "SNO." Then
                If DcCol.ColumnName.ToUpper = "SNO" = False Then
                    Continue For
                End If

            End If

            Try
                If DcCol.ExtendedProperties("PIVOTTYPE") = 1 Then
                    DtPivotRows.Add(DcCol.ColumnName, DcCol.ColumnName)
                End If
            Catch ex As Exception

            End Try

            ' Only Integer, Short, Decimal and Double count as numeric. Every other type,
            ' including strings, Long and Single, goes to AllDateTimeColumns and from there to the
            ' row or column axes.
            If DcCol.DataType Is GetType(Integer) OrElse DcCol.DataType Is GetType(Short) OrElse DcCol.DataType Is GetType(Integer) OrElse DcCol.DataType Is GetType(Decimal) OrElse DcCol.DataType Is GetType(Double) OrElse DcCol.DataType Is GetType(Short) Then
                If AllNumericColumns.ContainsKey(DcCol.ColumnName) = False Then
                    AllNumericColumns.Add(DcCol.ColumnName, DcCol.ColumnName)
                End If

            Else
                If AllDateTimeColumns.ContainsKey(DcCol.ColumnName) = False Then
                    AllDateTimeColumns.Add(DcCol.ColumnName, DcCol.ColumnName)
                End If

            End If

        Next


        StrData.AppendLine("dataSource: {")
        StrData.AppendLine("data: pivotData,")

        ' Every numeric column becomes a value field, which GetColumnFormat formats to two
        ' decimals.
        For Each StrColName As String In AllNumericColumns.Values
            If StrGroupData.Length > 0 Then StrGroupData.Append(",")
            StrGroupData.Append("{fieldName: " & JsString(StrColName) & ",fieldCaption: " & JsString(GetFormatedDisplayText(StrColName)) & " " & GetColumnFormat(DataSource.Columns(StrColName)) & " }")
        Next

        Dim AllColumnNames As List(Of String) = AllDateTimeColumns.Values.ToList
        Dim I As Integer = 0
        ' Without PIVOTTYPE marks, the last non-numeric column is held back for the columns axis.
        ' With marks, every unmarked non-numeric column becomes a row and the marked columns form
        ' the columns axis.
        Dim LastRowIndex As Integer = AllColumnNames.Count - 2
        If DtPivotRows.Count > 0 Then LastRowIndex = AllColumnNames.Count - 1
        For I = 0 To LastRowIndex
            If DtPivotRows.ContainsKey(AllColumnNames(I)) Then
                Continue For
            End If
            If StrRow.Length > 0 Then StrRow.Append(",")
            StrRow.Append("{fieldName: " & JsString(AllColumnNames(I)) & ",fieldCaption: " & JsString(GetFormatedDisplayText(AllColumnNames(I))) & " " & GetColumnFormat(DataSource.Columns(AllColumnNames(I))) & " }")

        Next

        If DtPivotRows.Count > 0 Then
            AllColumnNames = DtPivotRows.Values.ToList

            ' Marked columns go to the columns axis whatever their type, so a marked numeric
            ' column also stays in values.
            For I = 0 To AllColumnNames.Count - 1
                If StrCol.Length > 0 Then StrCol.Append(",")
                StrCol.Append("{fieldName: " & JsString(AllColumnNames(I)) & ",fieldCaption: " & JsString(GetFormatedDisplayText(AllColumnNames(I))) & " " & GetColumnFormat(DataSource.Columns(AllColumnNames(I))) & " }")

            Next
        Else
            While I <= AllColumnNames.Count - 1
                If StrCol.Length > 0 Then StrCol.Append(",")
                StrCol.Append("{fieldName: " & JsString(AllColumnNames(I)) & ",fieldCaption: " & JsString(GetFormatedDisplayText(AllColumnNames(I))) & " " & GetColumnFormat(DataSource.Columns(AllColumnNames(I))) & " }")

                I = I + 1

            End While
        End If


        For Each DcCol As DataColumn In DataSource.Columns
            If StrSummaries.Length > 0 Then StrSummaries.Append(",")
            StrSummaries.Append("{ fieldName: " & JsString(DcCol.ColumnName) & ", fieldCaption: " & JsString(GetFormatedDisplayText(DcCol.ColumnName)) & " " & GetColumnFormat(DcCol) & " }")
        Next

        StrData.AppendLine("rows: [" & StrRow.ToString & "],")
        StrData.AppendLine("columns: [" & StrCol.ToString & "],")
        StrData.AppendLine("values: [" & StrGroupData.ToString & "]")
        StrData.AppendLine("} ")

        Return StrData.ToString
    End Function

    ''' <summary>
    ''' The fragment starts with a comma because callers splice it after fieldCaption inside a field
    ''' object literal; an empty string adds nothing.
    ''' </summary>
    Private Function GetColumnFormat(DtCol As DataColumn) As String

        If DtCol.DataType Is GetType(Integer) OrElse DtCol.DataType Is GetType(Short) OrElse DtCol.DataType Is GetType(Integer) OrElse DtCol.DataType Is GetType(Decimal) OrElse DtCol.DataType Is GetType(Double) OrElse DtCol.DataType Is GetType(Short) Then
            Return ", format:""decimal"", formatstring: ""n2"""
        ElseIf DtCol.DataType Is GetType(DateTime) Then
            ' Date columns get formatting only after GetJson has written at least one valid date.
            ' GroupByDateInPivotTable chooses between year, quarter, month and day levels or a day
            ' level alone.
            If VarDateFound = True Then
                If GroupByDateInPivotTable Then
                    Return ", format:""date"", formatString: ""yyyy-MM-dd"",groupByDate: { interval: [""yyyy"", ""qqq"", ""MMMM"", ""yyyy-MM-dd""] },delimiter : ""-"""

                Else
                    Return ", format:""date"", formatString: ""yyyy-MM-dd"",groupByDate: { interval: [""yyyy-MM-dd""] },delimiter : ""-"""

                End If
            Else
                Return ""

            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Only GetJson assigns this flag, and only ever to True.
    ''' </summary>
    Dim VarDateFound As Boolean
    ''' <summary>
    ''' Writes one object per row, keyed by column names that JavaScriptSerializer escapes; an empty
    ''' table yields [].
    ''' </summary>
    Public Function GetJson(dt As DataTable) As String

        Dim serializer As New Web.Script.Serialization.JavaScriptSerializer()
        serializer.MaxJsonLength = Integer.MaxValue
        Dim StrJson As New StringBuilder
        StrJson.Append("[")
        Dim FirstRow As Boolean = True
        For Each Dr As DataRow In dt.Rows
            If Not FirstRow Then StrJson.Append(",")
            FirstRow = False
            StrJson.Append("{")
            Dim FirstCol As Boolean = True
            For Each Dc As DataColumn In dt.Columns
                If Not FirstCol Then StrJson.Append(",")
                FirstCol = False
                StrJson.Append(serializer.Serialize(Dc.ColumnName)).Append(":")
                If Dc.DataType Is GetType(DateTime) Then
                    ' Invalid or null dates become an empty string; valid ones are written in
                    ' round-trip ISO 8601 form.
                    If IsDate(Dr(Dc)) = True Then
                        StrJson.Append("new Date(" & serializer.Serialize(CDate(Dr(Dc)).ToString("o")) & ")")
                        VarDateFound = True
                    Else
                        StrJson.Append(serializer.Serialize(""))

                    End If
                ElseIf Dc.DataType Is GetType(Integer) OrElse Dc.DataType Is GetType(Short) OrElse Dc.DataType Is GetType(Integer) OrElse Dc.DataType Is GetType(Decimal) OrElse Dc.DataType Is GetType(Double) OrElse Dc.DataType Is GetType(Short) Then
                    ' A null cell concatenates to an empty string, which Val reads as 0, so
                    ' missing numbers appear as 0; for example, 3.14159 is written as 3.14.
                    StrJson.Append(serializer.Serialize(Math.Round(Val(Dr(Dc) & ""), 2)))
                Else
                    StrJson.Append(serializer.Serialize(Dr(Dc)))
                End If


            Next
            StrJson.Append("}")
        Next
        StrJson.Append("]")

        Return StrJson.ToString
    End Function

    ''' <summary>
    ''' Turns a name into a quoted, escaped JavaScript string literal for the fieldName and
    ''' fieldCaption options.
    ''' </summary>
    Private Function JsString(Value As String) As String
        Dim serializer As New Web.Script.Serialization.JavaScriptSerializer()
        serializer.MaxJsonLength = Integer.MaxValue
        Return serializer.Serialize(Value)
    End Function

    ''' <summary>
    ''' Sets each column's Caption to the same display text that is used for fieldCaption.
    ''' </summary>
    Private Sub FormatDataSource(Dt As DataTable)
        For Each DcCol As DataColumn In Dt.Columns
            DcCol.Caption = GetFormatedDisplayText(DcCol.ColumnName)
        Next
    End Sub
    ''' <summary>
    ''' For example, [Net-Sales_qty] has _ and - turned into spaces and its brackets dropped, and
    ''' ProperCase then gives Net Sales Qty.
    ''' </summary>
    Private Function GetFormatedDisplayText(Value As String) As String
        Value = Replace(Value, "_", " ", 1, -1, CompareMethod.Text)
        Value = Replace(Value, "-", " ", 1, -1, CompareMethod.Text)
        Value = Replace(Value, "[", "", 1, -1, CompareMethod.Text)
        Value = Replace(Value, "]", "", 1, -1, CompareMethod.Text)
        Value = Replace(Value, "<", "", 1, -1, CompareMethod.Text)
        Value = Replace(Value, ">", "", 1, -1, CompareMethod.Text)
        Value = Replace(Value, "(", "", 1, -1, CompareMethod.Text)
        Value = Replace(Value, ")", "", 1, -1, CompareMethod.Text)
        Return StrConv(Value, VbStrConv.ProperCase)
    End Function
End Class
