' Draws the first column of a DataTable as a small sparkline through a jQuery plugin call on #ID.
' Build registers the script includes, and GenScript emits the plugin call with the values from
' GetData and extra options chosen by SparkChartType. ToHTML emits an 80-pixel-high target div, or
' an error div when GenScript has set ErrorMessage. Build clears ErrorMessage before each
' GenScript run, so only the current build's failure selects the error markup.
Imports System.Text

Public Class d3SparkLine
    Inherits dbChartBase
    Public Property LinePlusBar As Boolean
    ''' <summary>
    ''' Written as-is into the plugin's type option; in GenScript, 'column' and 'area' also get
    ''' extra colour or stroke settings, and other values get none.
    ''' </summary>
    Public Property SparkChartType As String = "line"
    ''' <summary>
    ''' Compared case-insensitively under the current culture, so 'Sales' and 'SALES' are one entry;
    ''' AddBarSeriesField ignores a name already present.
    ''' </summary>
    Private DicBarSeries As New HashSet(Of String)(StringComparer.CurrentCultureIgnoreCase)
    Public Sub AddBarSeriesField(ByVal FieldName As String)
        If Not DicBarSeries.Contains(FieldName) Then
            DicBarSeries.Add(FieldName)
        End If
    End Sub
    Public Overrides Sub Build()
        If BaseChart IsNot Nothing Then
            If Parent Is Nothing Then Parent = BaseChart.Parent
        End If
        LstJSFiles.Clear()
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/d3/d3.min.js""></script>")
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/nvd3/build/nv.d3.js""></script>")
        ErrorMessage = ""
        Script = GenScript()
        If Trim(ErrorMessage) = "" Then
            FunctionCall = functionID & "();"
        Else
            FunctionCall = ""
        End If
        HTML = ToHTML()
        If BaseChart IsNot Nothing Then
            BaseChart.HTML = HTML
            BaseChart.Script = Script
            BaseChart.FunctionCall = FunctionCall
            BaseChart.LstJSFiles = LstJSFiles
        End If
    End Sub

    ''' <summary>
    ''' Height is fixed at 80px. A standalone chart (no Parent) gets a col-md-9 wrapper, while a
    ''' nested one returns the bare div.
    ''' </summary>
    Private Function ToHTML() As String
        Dim Str As New System.Text.StringBuilder()
        If Trim(ErrorMessage) <> "" Then
            Str.AppendLine("<div id=""" & ID & "_error""   style=""padding: 0px; position: relative;height: 80px;"">")
            Str.AppendLine(ErrorMessage)
            Str.AppendLine("</div>")
        Else
            Str.AppendLine("<div id=""" & ID & """  style=""padding: 0px; position: relative; height: 80px;"">")
            Str.AppendLine("</div>")
        End If

        Dim HTML As String = Str.ToString()
        If Parent Is Nothing Then
            HTML = "<div class=""col-md-9"">" & vbNewLine & Str.ToString() & "</div>"
        End If
        Return HTML
    End Function

    ''' <summary>
    ''' A missing table, a table with no rows, or any exception gives an empty script and the error
    ''' message. The tooltip is always visible with 12px text.
    ''' </summary>
    Private Function GenScript() As String
        Try
            If DataSource Is Nothing OrElse DataSource.Rows.Count = 0 Then
                ErrorMessage = "Not Data Available"
                Return ""
            End If
            Dim SbJS As New System.Text.StringBuilder()
            SbJS.AppendLine("$('#" & ID & "').ejSparkline({")
            SbJS.AppendLine("dataSource: [ " & GetData() & "],")
            SbJS.AppendLine(" tooltip: {")
            SbJS.AppendLine("visible: true,")
            SbJS.AppendLine("font: {")
            SbJS.AppendLine("size: '12px',")
            SbJS.AppendLine(" }")
            SbJS.AppendLine("},")
            SbJS.AppendLine("type: '" & SparkChartType & "',")
            ' The comparisons are case-sensitive: 'column' colours the start, high, low, negative
            ' and last points, and 'area' sets a green stroke of width 2.
            If SparkChartType = "column" Then
                SbJS.AppendLine("startPointColor: 'maroon',")
                SbJS.AppendLine("highPointColor: 'green',")
                SbJS.AppendLine("lowPointColor: 'blue',")
                SbJS.AppendLine("negativePointColor : 'red',")
                SbJS.AppendLine("lastPointColor : 'purple',")
            ElseIf SparkChartType = "area" Then
                SbJS.AppendLine("stroke: 'green',")
                SbJS.AppendLine("width: 2,")
            End If
            SbJS.AppendLine("});")
            Return SbJS.ToString()
        Catch ex As Exception
            ErrorMessage = "Not Data Available"

        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Joins column 0 of each row with commas, in row order. Val parses the leading numeric part
    ''' with a point as decimal separator and gives 0 when there is none, and invariant culture
    ''' keeps the point on output, so cells 3, '4.5' and 'n/a' give '3,4.5,0'.
    ''' </summary>
    Private Function GetData() As String
        Dim str = ""
        For Each Row In DataSource.Rows
            If Not String.IsNullOrEmpty(str) Then str = str & ","
            str = str & Val(Row(Row.Table.Columns(0).ColumnName)).ToString(System.Globalization.CultureInfo.InvariantCulture)
        Next
        Return str
    End Function
    ''' <summary>
    ''' A blank _ID becomes 'c_' plus a hyphen-free GUID, so each instance gets a distinct element
    ''' id.
    ''' </summary>
    Public Sub New()
        If Trim(_ID) = "" Then _ID = "c_" & Guid.NewGuid().ToString("N")
    End Sub
    Private Function PrepareData() As String
        Dim RecCount As Integer = DataSource.Rows.Count
        Dim isIrregular As Boolean = False
        Dim sb As StringBuilder = New StringBuilder()
        sb.AppendLine(GetDataArrays())

        sb.AppendLine("var chart_" & ID & "= nv.models.sparkline()")
        sb.AppendLine("d3.select('#" & ID & "').append('svg')")
        sb.AppendLine("    .datum(data)")
        sb.AppendLine("    .call(chart_" & ID & ");")

        sb.AppendLine("nv.utils.windowResize(chart_" & ID & ".update);")


        sb.AppendLine(" return chart_" & ID & ";")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' x numbers rows from 1 in row order and y is the second column (index 1) read through Val, so
    ''' three rows give x values 1, 2, 3.
    ''' </summary>
    Function GetDataArrays()
        Dim SBAll As New StringBuilder
        Dim DimSeries As New StringBuilder
        Dim CG As New HTMLHelper.ColorGenerator
        Dim SBData As New StringBuilder
        Dim rowCount As Integer
        rowCount = 1
        SBData.Append("var data=[")
        Dim SbPoints As New StringBuilder
        For Each row As DataRow In DataSource.Rows
            If SbPoints.Length > 0 Then SbPoints.Append(",")
            SbPoints.AppendLine("{x: " & rowCount & ", y:" & Val(row(row.Table.Columns(1).ColumnName)) & "}")
            rowCount = rowCount + 1
        Next
        SBData.Append(SbPoints.ToString())
        SBData.Append("];")

        Return SBData.ToString()
    End Function
End Class
