' Renders the first series of consolidated data as a D3Funnel chart. Build registers the d3 and
' funnel includes, and GenScript emits code that creates the chart on #ID followed by
' PrepareData's data array, options and draw call. ToHTML emits the target div or an error div,
' chosen by ErrorMessage, which Build resets and GenScript sets. GetDataArrays reads
' Consolidator.Points after PrepareData has run Consolidate on DataSource, writes at most sixteen
' labelled blocks and folds any remaining positive total into an Others block.
Imports System.Text

Public Class d3Funnel
    Inherits dbChartBase
    Public Property PlotAsDonought As Boolean
    Public Property ShowLabelsAsPercent As Boolean = True
    Public Overrides Sub Build()
        If BaseChart IsNot Nothing Then
            If Parent Is Nothing Then Parent = BaseChart.Parent
        End If
        LstJSFiles.Clear()
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/d3/d3.min.js""></script>")
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/d3/d3-funnel.min.js""></script>")
        ErrorMessage = ""
        Script = GenScript()
        ' The script runs at top level rather than inside a named function, so FunctionCall has
        ' nothing to invoke.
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
        Dim Str As New System.Text.StringBuilder()
        If Trim(ErrorMessage) <> "" Then
            Str.AppendLine("<div id=""" & ID & "_error"" class=""" & ChartHeightStyle & """ style=""padding: 0px; position: relative;"">")
            Str.AppendLine(ErrorMessage)
            Str.AppendLine("</div>")
        Else
            Str.AppendLine("<div id=""" & ID & """ class=""" & ChartHeightStyle & """  style=""padding: 0px; position: relative;"">")
            Str.AppendLine("</div>")
        End If

        Dim HTML As String = Str.ToString()
        If Parent Is Nothing Then
            HTML = "<div class=""col-md-3 col-sm-6"">" & vbNewLine & Str.ToString() & "</div>"
        End If
        Return HTML
    End Function

    ''' <summary>
    ''' A missing table, a table with no rows, or any exception gives an empty script and the 'Not
    ''' Data Available' message.
    ''' </summary>
    Private Function GenScript() As String
        Try
            If DataSource Is Nothing OrElse DataSource.Rows.Count = 0 Then
                ErrorMessage = "Not Data Available"
                Return ""
            End If
            Dim SbJS As New System.Text.StringBuilder()
            SbJS.AppendLine("var chart_" & ID & "= new D3Funnel('#" & ID & "');")
            SbJS.AppendLine("        " & PrepareData())
            Return SbJS.ToString()
        Catch ex As Exception
            ErrorMessage = "Not Data Available"

        End Try
        Return ""
    End Function

    Public Sub New()
        If Trim(_ID) = "" Then _ID = "c_" & Guid.NewGuid().ToString("N")
    End Sub

    ''' <summary>
    ''' Consolidate must run before GetDataArrays, which reads its Points. The options size blocks
    ''' by value through dynamicHeight, with 15 as the minimum block height.
    ''' </summary>
    Private Function PrepareData() As String
        Dim RecCount As Integer = DataSource.Rows.Count
        Consolidator.Consolidate(DataSource)
        Dim isIrregular As Boolean = False
        Dim sb As StringBuilder = New StringBuilder()
        sb.AppendLine(GetDataArrays())
        sb.AppendLine("var options" & ID & " = {")
        sb.AppendLine("block:  {")
        sb.AppendLine("dynamicHeight: true,")
        sb.AppendLine("minHeight: 15,")
        sb.AppendLine("},")
        sb.AppendLine("};")
        sb.AppendLine("chart_" & ID & ".draw(data" & ID & ", options" & ID & ");")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Only the first series key is used: rowCount becomes 2 after one pass, and the next pass
    ''' exits. Each point becomes a label, value and color object, with the label escaped by
    ''' JsString and the value written in invariant culture so decimals use a point.
    ''' </summary>
    Function GetDataArrays()
        Dim SBAll As New StringBuilder
        Dim DimSeries As New StringBuilder
        Dim CG As New HTMLHelper.ColorGenerator
        Dim SBData As New StringBuilder
        Dim rowCount As Integer
        Dim ActiveSeries As String = ID
        rowCount = 1
        For Each series In Consolidator.Points.Series.Keys
            If rowCount = 2 Then Exit For
            SBData = New StringBuilder
            Dim SblblArray As New StringBuilder
            Dim pointCount As Integer = 0
            For Each pt In Consolidator.Points.Series(series)
                If SblblArray.Length > 0 Then SblblArray.Append(",")
                SblblArray.AppendLine("{'label': " & JsString(CStr(pt.Key)) & ", 'value':" & Convert.ToString(pt.Value, System.Globalization.CultureInfo.InvariantCulture) & ", 'color':" & CG.NextColor() & "}")
                pointCount = pointCount + 1
                ' The check follows the increment, so sixteen points are written before exiting,
                ' and pointCount is then the index of the first unwritten point.
                If pointCount > 15 Then Exit For
            Next

            Dim lstLabels = Consolidator.Points.Series(series).Keys.ToList()
            Dim lstValues = Consolidator.Points.Series(series).Values.ToList()
            Dim othersVal As Decimal = 0
            ' With 20 points, indexes 16 to 19 are summed into Others; with sixteen or fewer the
            ' loop does not run. Others is added only when the sum is positive, and it relies on
            ' Values listing points in the same order as the loop above.
            For I = pointCount To lstValues.Count - 1
                othersVal = othersVal + lstValues(I)
            Next
            If othersVal > 0 Then
                If SblblArray.Length > 0 Then SblblArray.Append(",")
                SblblArray.AppendLine("{'label': 'Others', 'value':" & othersVal.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", 'color':" & CG.NextColor() & "}")
            End If
            SBData.Append(SblblArray.ToString())
            SBAll.AppendLine(SBData.ToString())
            rowCount = rowCount + 1
        Next

        ' The array is stored as var data<ID>, the name the draw call in PrepareData passes.
        Dim str As String = "var data" & ID & " = [" & vbNewLine & SBAll.ToString() & vbNewLine & "];"
        Return str
    End Function

    Private Shared Function JsString(ByVal value As String) As String
        Return New System.Web.Script.Serialization.JavaScriptSerializer().Serialize(value)
    End Function
End Class
