' Turns a DataTable into a client-side pivot table. Build picks the script includes for one of two
' pivot libraries. GenScript wraps the widget setup from PrepareData in a named JavaScript
' function, and ToHTML emits either the target div or an error div. GetDataArrays sets the layout
' from the table's column types: numeric columns are summed as values and the others are split
' into row and column fields, while GetJson supplies the rows as an array of objects. ErrorMessage
' is the shared state, set by GenScript on empty or failing data and read afterwards by Build and
' ToHTML, so GenScript must run before both.
Imports System.Data.SqlClient
Imports System.Text
<Serializable> Public Class PivotTable
    Inherits dbChartBase
    ''' <summary>
    ''' Selects the mode: True configures the dhx.Pivot widget with a fields and fieldList object,
    ''' and False calls the jQuery pivot() plugin with a sum aggregator.
    ''' </summary>
    Public Property PivotTableAdv As Boolean = True
    Dim TempSeriesType As New List(Of dbChart.SeriesType)
    Public Overrides Sub Build()
        ' When this object backs a BaseChart, it takes that chart's Parent if it has none, and
        ' Parent decides in ToHTML whether a grid wrapper is added.
        If BaseChart IsNot Nothing Then
            If Parent Is Nothing Then Parent = BaseChart.Parent
        End If
        ' Includes are rebuilt on every call, so switching PivotTableAdv between builds leaves no
        ' includes from the other mode.
        LstJSFiles.Clear()
        If PivotTableAdv Then
            LstJSFiles.Add("<script type=""text/javascript"" src=""https://docs.dhtmlx.com/pivot/codebase/pivot.js""></script>")
        Else
            LstJSFiles.Add("<script type=""text/javascript"" src=""https://cdnjs.cloudflare.com/ajax/libs/d3/3.5.5/d3.min.js""></script>")
            LstJSFiles.Add("<script type=""text/javascript"" src=""https://cdnjs.cloudflare.com/ajax/libs/c3/0.4.11/c3.min.js""></script>")
            LstJSFiles.Add("<script src=""<<DOMAIN>>assets/dist/pivot.js""></script>")
            LstJSFiles.Add("<script src=""<<DOMAIN>>assets/dist/c3_renderers.js""></script>")
        End If
        ' Cleared first because GenScript only sets ErrorMessage on failure; a message left from
        ' an earlier build would otherwise suppress the call and show the error div.
        ErrorMessage = ""
        Script = GenScript()
        ' FunctionCall invokes the var function that GenScript declared under functionID; after an
        ' error no such function exists, so no call is emitted.
        If Trim(ErrorMessage) = "" Then
            FunctionCall = functionID & "();"
        Else
            FunctionCall = ""
        End If
        HTML = ToHTML()
        ' Results are copied onto BaseChart so the wrapping chart renders this pivot's markup,
        ' script and includes.
        If BaseChart IsNot Nothing Then
            BaseChart.HTML = HTML
            BaseChart.Script = Script
            BaseChart.FunctionCall = FunctionCall
            BaseChart.LstJSFiles = LstJSFiles
        End If
    End Sub

    ''' <summary>
    ''' The _error suffix keeps the error box distinct from the plain-id div the widget script draws
    ''' into. A standalone pivot (no Parent) is wrapped in a col-md-3 col-sm-6 grid cell, while a
    ''' nested one returns the bare div.
    ''' </summary>
    Private Function ToHTML() As String
        Dim Str As New System.Text.StringBuilder()
        If Trim(ErrorMessage) <> "" Then
            Str.AppendLine("<div id=""" & ID & "_error"" class=""height-sm"" style=""padding: 0px; position: relative;"">")
            Str.AppendLine(ErrorMessage)
            Str.AppendLine("</div>")
        Else
            Str.AppendLine("<div id=""" & ID & """ class=""height-sm"" style=""padding: 0px; position: relative;"">")
            Str.AppendLine("</div>")
        End If

        Dim HTML As String = Str.ToString()
        If Parent Is Nothing Then
            HTML = "<div class=""col-md-3 col-sm-6"">" & vbNewLine & Str.ToString() & "</div>"
        End If
        Return HTML
    End Function

    ''' <summary>
    ''' A missing table, a table with no rows, or any exception while building gives an empty script
    ''' plus the same message. Otherwise the setup is wrapped as var &lt;functionID&gt; = function
    ''' () { ... }; so nothing runs until FunctionCall invokes it.
    ''' </summary>
    Private Function GenScript() As String
        Try
            If DataSource Is Nothing OrElse DataSource.Rows.Count = 0 Then
                ErrorMessage = "Not Data Available"
                Return ""
            End If
            Dim SbJS As New System.Text.StringBuilder()
            SbJS.AppendLine("var " & functionID & "= function () {")
            SbJS.AppendLine("    ""use strict"";")
            SbJS.AppendLine("        " & PrepareData())
            SbJS.AppendLine("    ")
            SbJS.AppendLine("};")
            Return SbJS.ToString()
        Catch ex As Exception
            ErrorMessage = "Not Data Available"
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' A blank _ID becomes 'c_' plus a GUID in N format (32 hex digits, no hyphens), giving each
    ''' instance a distinct element id that needs no escaping in selectors.
    ''' </summary>
    Public Sub New()
        If Trim(_ID) = "" Then _ID = "c_" & Guid.NewGuid().ToString("N")
    End Sub
    ''' <summary>
    ''' GetDataArrays output becomes the widget's argument list. In advanced mode it is the body of
    ''' one configuration object; otherwise it is the data array and options object passed as the
    ''' two pivot() arguments. The non-advanced branch first declares sum and a two-decimal
    ''' intFormat, which the generated aggregator refers to by name.
    ''' </summary>
    Private Function PrepareData() As String
        Consolidator.Consolidate(DataSource)
        Dim sb As StringBuilder = New StringBuilder()
        If PivotTableAdv Then
            sb.AppendLine("var pivot = new dhx.Pivot(document.getElementById(""" & Me._ID & """), {")
            sb.AppendLine(GetDataArrays())
            sb.AppendLine("});")
        Else
            sb.AppendLine("var sum = $.pivotUtilities.aggregatorTemplates.sum;")
            sb.AppendLine("var numberFormat = $.pivotUtilities.numberFormat;")
            sb.AppendLine("var intFormat = numberFormat({digitsAfterDecimal: 2});")
            sb.AppendLine("$(""#" & Me._ID & """).pivot(")
            sb.AppendLine(GetDataArrays())
            sb.AppendLine(");")
        End If
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Columns named SNO, SNO., S.NO. or SNO_ in any letter case are left out of the row, column
    ''' and value lists. Int16, Int32, Decimal and Double columns become summed values and every
    ''' other type becomes a grouping field, each name kept once by the dictionaries.
    ''' </summary>
    Private Function GetDataArrays() As String
        Dim SBAll As New StringBuilder
        Dim SBData As New StringBuilder
        Dim strrows As New StringBuilder
        Dim strcolumns As New StringBuilder
        Dim strvalues As New StringBuilder
        Dim strFields As New StringBuilder
        Dim dic As New Dictionary(Of String, String)
        Dim dicCols As New Dictionary(Of String, String)
        For Each col As DataColumn In DataSource.Columns
            If col.ColumnName.ToUpper() = "SNO_" OrElse col.ColumnName.ToUpper() = "S.NO." OrElse col.ColumnName.ToUpper() = "SNO." OrElse col.ColumnName.ToUpper() = "SNO" Then
                Continue For
            End If
            If col.DataType Is GetType(System.Int32) OrElse col.DataType Is GetType(Int16) OrElse col.DataType Is GetType(Int32) OrElse col.DataType Is GetType(Decimal) OrElse col.DataType Is GetType(Double) OrElse col.DataType Is GetType(Int16) Then
                If Not dic.ContainsKey(col.ColumnName) Then dic.Add(col.ColumnName, col.ColumnName)
            Else
                If Not dicCols.ContainsKey(col.ColumnName) Then dicCols.Add(col.ColumnName, col.ColumnName)
            End If
        Next
        If PivotTableAdv Then
            SBAll.AppendLine("data: ")
            SBAll.AppendLine(GetJson(DataSource))
            SBAll.AppendLine(", ")

            For Each key In dic.Values
                If strvalues.Length > 0 Then strvalues.Append(",")
                strvalues.Append("{ id: " & JsString(key) & ", method: ""sum"" }")
            Next
            ' All grouping fields but the last become rows and the last becomes the single column,
            ' because VB leaves r one past the final pass. Fields A, B, C give rows A, B (r ends
            ' at 2) and column C. One field skips the first loop, leaving r at 0, so A becomes the
            ' column; no fields leave both lists empty.
            Dim KeyList = dicCols.Values.ToList()
            Dim r As Integer = 0
            For r = 0 To KeyList.Count - 2
                If strrows.Length > 0 Then strrows.Append(",")
                strrows.Append(JsString(KeyList(r)))
            Next
            For c = r To KeyList.Count - 1
                If strcolumns.Length > 0 Then strcolumns.Append(",")
                strcolumns.Append("{ id: " & JsString(KeyList(c)) & " }")
            Next
            ' fieldList names every column, including the serial-number ones skipped above, each
            ' labelled with its own name.
            For Each col As DataColumn In DataSource.Columns
                If strFields.Length > 0 Then strFields.Append(",")
                strFields.Append("{ id: " & JsString(col.ColumnName) & ", label: " & JsString(col.ColumnName) & " }")
            Next
            SBAll.AppendLine("fields: {")
            SBAll.AppendLine("rows: [" & strrows.ToString() & "],")
            SBAll.AppendLine("columns: [" & strcolumns.ToString() & "],")
            SBAll.AppendLine("values: [" & strvalues.ToString() & "],")
            SBAll.AppendLine("},")
            SBAll.AppendLine("fieldList: [")
            SBAll.AppendLine(strFields.ToString())
            SBAll.AppendLine("]")
            Return SBAll.ToString()
        Else
            ' Same split as the advanced branch: with grouping fields A, B, C, rows are A, B and
            ' cols is C.
            Dim Keys = dicCols.Values.ToList()
            For Each key In dic.Values
                If strvalues.Length > 0 Then strvalues.Append(",")
                strvalues.Append(JsString(key))
            Next
            For n As Integer = 0 To Keys.Count - 1
                If n < Keys.Count - 1 Then
                    If strrows.Length > 0 Then strrows.Append(",")
                    strrows.Append(JsString(Keys(n)))
                Else
                    strcolumns.Append(JsString(Keys(n)))
                End If
            Next
            ' The JSON row array and the options object are joined by a comma to form the two
            ' pivot() arguments.
            SBAll.AppendLine(GetJson(DataSource) & ", {")
            SBAll.AppendLine("rows: [" & strrows.ToString() & "],")
            SBAll.AppendLine("cols: [" & strcolumns.ToString() & "],")
            SBAll.AppendLine("aggregator: sum(intFormat)([" & strvalues.ToString() & "])")
            SBAll.AppendLine("}")
            Return SBAll.ToString()
        End If
        ' Not reached; both modes return above.
        Return Nothing
    End Function

    ''' <summary>
    ''' Serializing a string gives a double-quoted literal with quotes and backslashes escaped, so
    ''' column names can be pasted into generated JavaScript.
    ''' </summary>
    Private Shared Function JsString(ByVal value As String) As String
        Return New System.Web.Script.Serialization.JavaScriptSerializer().Serialize(value)
    End Function

    ''' <summary>
    ''' Builds one dictionary per row, keyed by column name in column order, and serializes the list
    ''' as a JSON array of objects. For example, a row with Region 'East' and Sales 5 becomes
    ''' {"Region":"East","Sales":5}.
    ''' </summary>
    Public Function GetJson(dt As DataTable) As String
        Dim js As New System.Web.Script.Serialization.JavaScriptSerializer()
        Dim rows As New List(Of Dictionary(Of String, Object))()
        Dim row As Dictionary(Of String, Object)
        For Each dr As DataRow In dt.Rows
            row = New Dictionary(Of String, Object)
            For Each col As DataColumn In dt.Columns
                row.Add(col.ColumnName, dr(col))
            Next
            rows.Add(row)
        Next
        Return js.Serialize(rows)
    End Function
End Class
