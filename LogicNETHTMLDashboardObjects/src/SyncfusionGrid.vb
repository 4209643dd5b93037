' Renders a DataTable as a Syncfusion ejGrid widget for an HTML dashboard. Build drives the work:
' GenScript turns DataSource into the grid's setup script and records any problem in ErrorMessage.
' ToHTML then uses that message to choose between an error block and the empty container the
' script targets. GetJson and GetColumns supply the rows and column definitions, and the results
' are copied onto BaseChart when one is attached.
Imports System.Web.Script.Serialization

<Serializable()> _
Public Class SyncfusionGrid
    Inherits Logic.NET.HTMLDashboardObjects.dbChartBase

    Public Overrides Sub Build()
        ' A grid attached to a BaseChart takes that chart's Parent when it has none, which also
        ' stops ToHTML from adding its own column wrapper.
        If BaseChart IsNot Nothing Then
            If Parent Is Nothing Then
                Parent = BaseChart.Parent
            End If
        End If
        ' Cleared before GenScript, which sets it on failure. ToHTML reads it afterwards, so this
        ' order matters.
        ErrorMessage = ""
        Script = GenScript()
        If Trim(ErrorMessage) = "" Then
            FunctionCall = functionID & "();"
        Else
            FunctionCall = ""
        End If
        ' Overrides the choice just made, so FunctionCall is always empty when Build finishes.
        FunctionCall = ""
        HTML = ToHTML()

        If BaseChart IsNot Nothing Then
            BaseChart.HTML = HTML
            BaseChart.Script = Script
            BaseChart.FunctionCall = FunctionCall
            BaseChart.LstJSFiles = LstJSFiles
        End If
    End Sub

    Private Function ToHTML() As String
        Dim sb As New System.Text.StringBuilder()
        If Trim(ErrorMessage) <> "" Then
            sb.AppendLine("<div id=""" & ID & "_error"" class=""height-sm"" style=""padding: 0px; position: relative;"">")
            sb.AppendLine(ErrorMessage)
            sb.AppendLine("</div>")

        Else
            sb.AppendLine("<br/> <div id=""" & ID & """ class="""" style=""padding: 0px; position: relative;"">")
            sb.AppendLine("</div>")
        End If
        Dim ret As String = sb.ToString()
        ' Grids without a Parent are wrapped in a Bootstrap column sized col-md-3 col-sm-6.
        If Parent Is Nothing Then
            ret = "<div class=""col-md-3 col-sm-6"">" & vbCrLf & sb.ToString() + "</div>"
        End If
        Return ret
    End Function


    Private Function GenScript() As String
        Try
            If DataSource Is Nothing OrElse DataSource.Rows.Count = 0 Then
                ErrorMessage = "Not Data Available"
                Return ""
            End If
            Dim sb As New System.Text.StringBuilder
            ' The consolidated table replaces DataSource itself, so GetJson, GetColumns and any
            ' later reader of the property see that form.
            DataSource = Consolidator.ConsolidatedDataTable(DataSource)
            sb.AppendLine("$(""#" & ID & """).ejGrid(")
            sb.AppendLine("{")

            ' GetJson's output lands in the script as a JavaScript array literal, which
            ' ej.parseJSON receives as its argument.
            sb.AppendLine("dataSource: ej.parseJSON(" & GetJson(DataSource) & "),")

            If Me.GridAllowPaging Then
                sb.AppendLine("allowPaging: true,")
                sb.Append("pageSettings: { pageSize : " & GridPageSize & " } ,")
            Else
                sb.AppendLine("allowPaging: false,")
            End If

            If Me.GridAllowSorting Then
                sb.AppendLine("allowSorting: true,")
            Else
                sb.AppendLine("allowSorting: false,")
            End If
            If Me.GridAllowGrouping Then
                sb.AppendLine("allowGrouping: true,")
            Else
                sb.AppendLine("allowGrouping: false,")
            End If
            If Me.GridAllowFiltering Then
                sb.AppendLine("allowFiltering: true,")
            Else
                sb.AppendLine("allowFiltering: false,")
            End If
            If Me.GridAllowReordering Then
                sb.AppendLine("allowReordering: true,")
            Else
                sb.AppendLine("allowReordering: false,")
            End If
            If GridShowToolbar Then
                sb.AppendLine("toolbarSettings: { showToolbar: true, toolbarItems: [ej.Grid.ToolBarItems.ExcelExport, ej.Grid.ToolBarItems.WordExport, ej.Grid.ToolBarItems.PdfExport,ej.Grid.ToolBarItems.PrintGrid] },")
            End If

            sb.AppendLine("isResponsive: true,")
            sb.AppendLine("columns: [")
            sb.AppendLine(GetColumns(DataSource))
            sb.AppendLine("],")
            sb.AppendLine("toolbarClick: function (e) {")
            sb.AppendLine("this.exportGrid = this['export'];")
            ' Excel export runs on the client grid, while Word and PDF exports go to endpoints
            ' under window.baseurl. Setting e.cancel stops the grid's default action for each.
            sb.AppendLine(" if (e.itemName == 'Excel Export') {")
            sb.AppendLine("this.ExcelExport()")
            sb.AppendLine("e.cancel = true;")
            sb.AppendLine("}")
            sb.AppendLine(" else if (e.itemName == 'Word Export') {")
            sb.AppendLine("this.exportGrid(window.baseurl + 'api/grid/WordExport')")
            sb.AppendLine("e.cancel = true;")
            sb.AppendLine("}")
            sb.AppendLine("else if (e.itemName == 'PDF Export') {")
            sb.AppendLine("this.exportGrid(window.baseurl + 'api/grid/PdfExport')")
            sb.AppendLine("e.cancel = true;")
            sb.AppendLine("}")
            sb.AppendLine("},")
            sb.AppendLine("});")

            Return sb.ToString()
        Catch ex As Exception
            ErrorMessage = "Not Data Available"
        End Try
        Return ""
    End Function
    Public Function GetColumns(ByVal dt As DataTable) As String
        Dim sb As New System.Text.StringBuilder
        ' The comma goes before every entry except the first, detected by the builder still being
        ' empty.
        For Each oCol In dt.Columns
            If sb.ToString() <> "" Then
                sb.AppendLine(",")
            End If
            ' Names pass through JavaScriptSerializer, so they come out quoted and escaped. The
            ' header swaps underscores for spaces, so Order_Date shows as Order Date.
            sb.AppendLine("{field: " & New JavaScriptSerializer().Serialize(oCol.ToString) & " ,headerText: " & New JavaScriptSerializer().Serialize(Replace(oCol.ToString(), "_", " ")) & " }")
        Next
        Return sb.ToString()
    End Function

    Public Sub New()
        ' Gives each new grid a unique DOM id, c_ followed by 32 hex digits, because ToHTML and
        ' the script both address the element by ID.
        If Trim(_ID) = "" Then
            _ID = "c_" & System.Guid.NewGuid().ToString("N")
        End If
    End Sub
    Public Function GetJson(ByVal dt As DataTable) As String
        Dim js As New JavaScriptSerializer()
        Dim rows As New List(Of Dictionary(Of String, Object))()
        Dim row As Dictionary(Of String, Object)
        For Each dr As DataRow In dt.Rows
            row = New Dictionary(Of String, Object)()
            For Each col As DataColumn In dt.Columns
                ' DateTime cells that hold a date are converted to UTC before serializing. A
                ' DateTime cell that is not a date, such as DBNull, becomes an empty string, and
                ' other columns pass values as they are.
                If col.DataType Is GetType(DateTime) Then
                    If IsDate(dr(col)) Then
                        row.Add(col.ColumnName, CDate(dr(col)).ToUniversalTime)
                    Else
                        row.Add(col.ColumnName, "")
                    End If
                Else
                    row.Add(col.ColumnName, dr(col))
                End If

            Next
            rows.Add(row)
        Next

        Return js.Serialize(rows)
    End Function

End Class
