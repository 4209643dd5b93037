' Turns consolidated series data into a Flot line chart with one line per series. Build lists the
' Flot script tags, then gets Script from GenScript, sets FunctionCall from ErrorMessage, and gets
' HTML from ToHTML, in that order. PrepareData consolidates DataSource and writes the xLabel ticks
' and the dataN arrays from GetDataArrays. It then writes a $.plot call whose series list comes
' from GetSeriesInfo, plus a hover handler. GetDataArrays and GetSeriesInfo both walk Series in
' the same order, which is what ties each styled series to its points.
Option Explicit On
Imports System.Text

Public Class flotLineChart
    Inherits dbChartBase

    ''' <summary>
    ''' ErrorMessage is reset before GenScript, because GenScript is the only step here that sets
    ''' it. FunctionCall and ToHTML both read it afterwards, so they must come after.
    ''' </summary>
    Public Overrides Sub Build()
        LstJSFiles.Clear()
        ' Each tag keeps the literal <<DOMAIN>> token; this class does not substitute it.
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/flot/jquery.flot.min.js""></script>")
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/flot/jquery.flot.time.min.js""></script>")
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/flot/jquery.flot.resize.min.js""></script>")
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/flot/jquery.flot.pie.min.js""></script>")
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/flot/jquery.flot.orderBars.js""></script>")
        ErrorMessage = ""
        Script = GenScript()
        If Trim(ErrorMessage) = "" Then
            FunctionCall = functionID & "();"
        Else
            FunctionCall = ""
        End If
        HTML = ToHTML()
    End Sub
    Private Function ToHTML() As String
        Dim HH = New StringBuilder
        ' When an error is set, the div id ends in _error and holds the message, so no #ID element
        ' exists for the plot.
        If Trim(ErrorMessage) <> "" Then
            HH.AppendLine("<div id=""" & ID & "_error"" class=""height-sm"" style=""padding: 0px; position: relative;"">")
            HH.AppendLine(ErrorMessage)
            HH.AppendLine("</div>")
        Else
            HH.AppendLine("<div id=""" & ID & """ class=""height-sm"" style=""padding: 0px; position: relative;"">")
            HH.AppendLine("</div>")
        End If
        Dim MainHTML = HH.ToString
        ' A chart without a parent gets its own column wrapper; a child chart returns only its
        ' div.
        If Parent Is Nothing Then
            MainHTML = "<div class=""col-md-3 col-sm-6"">" & vbCrLf & HH.ToString & "</div>"
        End If
        Return MainHTML
    End Function

    Private Function GenScript() As String
        Dim HH = New StringBuilder
        Try
            ' A null source or zero rows gives an empty script with the no-data message. Any
            ' exception from the building below is caught and mapped to that message too.
            If DataSource Is Nothing OrElse DataSource.Rows.Count = 0 Then
                ErrorMessage = "Not Data Available"
                Return ""
            End If

            ' The function is assigned to the var functionID, which FunctionCall later calls. The
            ' plot is drawn only if an element with id ID exists on the page.
            HH.AppendLine("var " & functionID & "= function () {")
            HH.AppendLine("    ""use strict"";")
            HH.AppendLine("    function showTooltip(x, y, contents) {")
            ' The tooltip is created with id tooltipID and is offset 45px up and 55px left of the
            ' point, so the handler can find and remove it.
            HH.AppendLine("        $('<div id=""" & tooltipID & """ class=""flot-tooltip"">' + contents + '</div>').css( {")
            HH.AppendLine("        top: y -45,")
            HH.AppendLine("        left: x -55")
            HH.AppendLine("        }).appendTo(""body"").fadeIn(200);")
            HH.AppendLine("    }")
            HH.AppendLine("    if ($('#" & ID & "').length !== 0) {")
            HH.AppendLine("        " & PrepareData())
            HH.AppendLine("    }")
            HH.AppendLine("};")
            Return HH.ToString
        Catch ex As Exception
            ErrorMessage = "Not Data Available"
        End Try
        Return ""
    End Function

    Public Sub New()
        If Trim(_ID) = "" Then _ID = System.Guid.NewGuid.ToString("N")
    End Sub

    ''' <summary>
    ''' HTML-encodes the value, then escapes backslash first, then quotes, CR, LF and U+2028/U+2029.
    ''' The result can then sit between single or double quotes in JavaScript; for example, a label
    ''' with a line break comes out with a literal \n.
    ''' </summary>
    Private Shared Function JsText(value As Object) As String
        Dim s = System.Net.WebUtility.HtmlEncode("" & value)
        Return s.Replace("\", "\\").Replace("'", "\'").Replace("""", "\""").Replace(vbCr, "\r").Replace(vbLf, "\n").Replace(ChrW(&H2028), "\u2028").Replace(ChrW(&H2029), "\u2029")
    End Function

    ''' <summary>
    ''' Consolidate fills Consolidator.Points, so it must come before any read of Points.Labels,
    ''' Series or MaxValue.
    ''' </summary>
    Private Function PrepareData() As String
        Dim origCnt = DataSource.Rows.Count
        Consolidator.Consolidate(DataSource)
        Dim ScaleMin As Boolean = False


        Dim MAX = Consolidator.Points.MaxValue

        Dim JSArr As New StringBuilder
        ' An empty Labels makes this integer division throw, which GenScript reports as no data.
        Dim looper = DataSource.Rows.Count \ Consolidator.Points.Labels.Count

        Dim jsLabelsArray = New StringBuilder
        jsLabelsArray.Append("var xLabel = [")
        Dim cnt = 1
        For Each ServiceDate In Consolidator.Points.Labels
            ' The separator is written only from the second label on, so there is no leading
            ' comma.
            If cnt > 1 Then jsLabelsArray.Append(",")
            ' Each tick sits at the label's position in Labels, the x of its points, e.g. [0,'Q1'],[1,'Q2'].
            jsLabelsArray.AppendLine("[" & ServiceDate.Value & ",'" & JsText(ServiceDate.Key) & "']")
            cnt += 1
        Next
        jsLabelsArray.Append("];")
        JSArr.AppendLine(jsLabelsArray.ToString)
        JSArr.AppendLine(GetDataArrays())
        JSArr.AppendLine("    $.plot($(""#" & ID & """), [")
        ' The objects here name data1, data2 … defined just above by GetDataArrays. The two
        ' methods must keep walking Series in the same order, or labels and colours attach to the
        ' wrong points.
        JSArr.AppendLine("        " & GetSeriesInfo())
        JSArr.AppendLine("],")
        JSArr.AppendLine("{")
        JSArr.AppendLine("    xaxis: {  ticks:xLabel, tickDecimals: 0, tickColor: '#ddd' },")
        ' The y axis runs from 0 to MaxValue; for example, a largest point of 87 gives max: 87.
        ' When MaxValue is 0 or below, 200 is used instead.
        JSArr.AppendLine("    yaxis: {  ticks: 10, tickColor: '#ddd', min: 0, max: " & If(MAX > 0, MAX, 200) & " },")
        JSArr.AppendLine("    grid: { ")
        JSArr.AppendLine("        hoverable: true, ")
        JSArr.AppendLine("        clickable: true,")
        JSArr.AppendLine("        tickColor: ""#ddd"",")
        JSArr.AppendLine("        borderWidth: 1,")
        JSArr.AppendLine("        backgroundColor:  '#fff',")
        JSArr.AppendLine("        borderColor:  '#ddd'")
        JSArr.AppendLine("    },")
        JSArr.AppendLine("    legend: {")
        JSArr.AppendLine("        labelBoxBorderColor:  '#ddd',")
        JSArr.AppendLine("        margin: 10,")
        JSArr.AppendLine("        noColumns: 1,")
        ' ShowLegend is written as a JavaScript true/false literal.
        JSArr.AppendLine("        show: " & If(ShowLegend, "true", "false"))
        JSArr.AppendLine("    }")
        JSArr.AppendLine("    }")
        JSArr.AppendLine(");")
        JSArr.AppendLine("    var previousPoint = null;")
        JSArr.AppendLine("    $(""#" & ID & """).bind(""plothover"", function (event, pos, item) {")
        JSArr.AppendLine("        $(""#x"").text(pos.x.toFixed(2));")
        JSArr.AppendLine("        $(""#y"").text(pos.y.toFixed(2));")
        JSArr.AppendLine("            if (item) {")
        ' Keying on seriesIndex:dataIndex, for example '1:3', keeps points of two lines at the
        ' same index apart, so moving between them redraws the tooltip.
        JSArr.AppendLine("                if (previousPoint !== item.seriesIndex + ':' + item.dataIndex) {")
        JSArr.AppendLine("                    previousPoint = item.seriesIndex + ':' + item.dataIndex;")
        JSArr.AppendLine("                    $(""#" & tooltipID & """).remove();")
        JSArr.AppendLine("                    var y = item.datapoint[1].toFixed(2);")
        JSArr.AppendLine("                    var content = item.series.label + "" "" + y;")
        JSArr.AppendLine("                    showTooltip(item.pageX, item.pageY, content);")
        JSArr.AppendLine("            }")
        JSArr.AppendLine("    } else {")
        JSArr.AppendLine("        $(""#" & tooltipID & """).remove();")
        JSArr.AppendLine("        previousPoint = null;")
        JSArr.AppendLine("    }")
        JSArr.AppendLine("    event.preventDefault();")
        JSArr.AppendLine("    });")
        Return JSArr.ToString
    End Function

    ''' <summary>
    ''' Writes only the var dataN arrays, numbered from 1 in Series key order. Each point becomes
    ''' [x, value], where x is the Labels value for the point's key and the value uses the invariant
    ''' culture. For example, Labels Q2→1 with a value of 7.5 gives [1,7.5].
    ''' </summary>
    Public Function GetDataArrays()
        Dim JSArr As New StringBuilder
        Dim JSData As New StringBuilder
        Dim cnt = 1
        For Each ser In Consolidator.Points.Series.Keys
            JSData = New StringBuilder
            JSData.Append("var data" & cnt & "=[")
            Dim JSArrTemp = New StringBuilder
            For Each p As KeyValuePair(Of String, Double) In Consolidator.Points.Series(ser)
                If JSArrTemp.Length > 0 Then
                    JSArrTemp.Append(",")
                End If
                ' A point's x is the value Labels holds for its key. Its xLabel tick sits there
                ' too.
                JSArrTemp.AppendLine("[" & Consolidator.Points.Labels(p.Key) & "," & Convert.ToString(p.Value, System.Globalization.CultureInfo.InvariantCulture) & "]")
            Next
            JSData.Append(JSArrTemp.ToString)
            JSData.Append("];")
            JSArr.AppendLine(JSData.ToString)
            cnt += 1
        Next

        Return JSArr.ToString
    End Function

    ''' <summary>
    ''' Builds the comma-joined series objects passed straight into $.plot. Each takes a fresh
    ''' colour from the generator in Series order, and each object's dataN matches the numbering in
    ''' GetDataArrays.
    ''' </summary>
    Public Function GetSeriesInfo()
        Dim JSArr As New StringBuilder
        Dim cg As New HTMLHelper.ColorGenerator
        Dim JS As New StringBuilder
        Dim cnt = 1
        For Each ser In Consolidator.Points.Series
            If JSArr.Length > 0 Then JSArr.Append(",")
            JS = New StringBuilder
            JS.AppendLine("{")
            JS.AppendLine("data: data" & cnt & ", ")
            JS.AppendLine("label: """ & JsText(ser.Key) & """, ")
            JS.AppendLine("color: " & cg.NextColor & ",")
            JS.AppendLine("lines: { show: true, fill:false, lineWidth: 2 },")
            JS.AppendLine("points: { show: true, radius: 3, fillColor: '#fff' },")
            JS.AppendLine("shadowSize: 0")
            JS.AppendLine("}")
            JSArr.AppendLine(JS.ToString)
            cnt += 1
        Next
        Return JSArr.ToString
    End Function
End Class
