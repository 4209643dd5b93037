''' <summary>
''' Draws one consolidated series as a Flot pie, or as a donut when PlotAsDonought is set. Build
''' lists the Flot script tags, takes Script from GenScript and emits the startup call unless
''' ErrorMessage was set. GenScript wraps PrepareData, which consolidates DataSource, gets a datapie
''' array of label/value/colour slices from GetDataArrays, and writes the $.plot call. Unlike the
''' bar and line charts, there is no Try here, and ToHTML always returns the chart div without any
''' error text.
''' </summary>
Public Class flotPieChart
    Inherits dbChartBase
    Public Overrides Sub Build()
        LstJSFiles.Clear()
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/flot/jquery.flot.min.js""></script>")
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/flot/jquery.flot.time.min.js""></script>")
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/flot/jquery.flot.resize.min.js""></script>")
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/flot/jquery.flot.pie.min.js""></script>")
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/flot/jquery.flot.orderBars.js""></script>")
        ' GenScript sets ErrorMessage only when no data source is set; otherwise the startup
        ' call is emitted.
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

        Dim HH = New System.Text.StringBuilder
        ' The same div is returned whether or not ErrorMessage is set. With no data source it
        ' stays empty, because FunctionCall is blank.
        HH.AppendLine("<div id=""" & ID & """ class=""height-sm"" style=""padding: 0px; position: relative;"">")
        HH.AppendLine("</div>")
        Dim MainHTML = HH.ToString
        ' Standalone charts are wrapped in a column div; charts with a parent return only their
        ' own div.
        If Parent Is Nothing Then
            MainHTML = "<div class=""col-md-3 col-sm-6"">" & vbCrLf & HH.ToString & "</div>"
        End If
        Return MainHTML

    End Function
    Private Function GenScript() As String
        Dim HH = New System.Text.StringBuilder
        HH.AppendLine("var " & functionID & "= function () {")
        HH.AppendLine("    ""use strict"";")
        ' The plot runs only if an element with id ID is on the page.
        HH.AppendLine("    if ($('#" & ID & "').length !== 0) {")
        HH.AppendLine("        " & PrepareData())
        HH.AppendLine("    }")
        HH.AppendLine("};")
        Return HH.ToString
    End Function
    Public Sub New()
        If Trim(_ID) = "" Then _ID = System.Guid.NewGuid.ToString("N")
    End Sub

    ''' <summary>
    ''' Slice labels pass through here before being placed in double quotes. The value is
    ''' HTML-encoded, then backslashes, quotes, line breaks and U+2028/U+2029 are escaped; for
    ''' example, A\B becomes A\\B.
    ''' </summary>
    Private Shared Function JsText(value As Object) As String
        Dim s = System.Net.WebUtility.HtmlEncode("" & value)
        Return s.Replace("\", "\\").Replace("'", "\'").Replace("""", "\""").Replace(vbCr, "\r").Replace(vbLf, "\n").Replace(ChrW(&H2028), "\u2028").Replace(ChrW(&H2029), "\u2029")
    End Function

    Public Property PlotAsDonought As Boolean
    Private Function PrepareData() As String
        ' Returning here leaves the generated function with an empty guarded body. The
        ' ErrorMessage set here is what makes Build leave FunctionCall blank.
        If DataSource Is Nothing Then
            ErrorMessage = "No data source has been set for this chart."
            Return ""
        End If
        Dim origCnt = DataSource.Rows.Count
        Consolidator.Consolidate(DataSource)
        Dim JSArr As New System.Text.StringBuilder
        JSArr.AppendLine(GetDataArrays())
        JSArr.AppendLine("    $.plot('#" & ID & "', datapie, {")
        JSArr.AppendLine("series: {")
        JSArr.AppendLine("    pie: {")
        ' innerRadius 0.5 removes the inner half of the radius to give a donut; 0 draws a full
        ' pie.
        JSArr.AppendLine("            innerRadius: " & If(PlotAsDonought, "0.5", "0") & ",")
        JSArr.AppendLine("            show: true,")
        JSArr.AppendLine("            label: {")
        JSArr.AppendLine("                show: true")
        JSArr.AppendLine("            }")
        JSArr.AppendLine("        }")
        JSArr.AppendLine("    },")
        JSArr.AppendLine("grid: {")
        JSArr.AppendLine("    hoverable: true,")
        JSArr.AppendLine("    clickable: true")
        JSArr.AppendLine("},")
        JSArr.AppendLine("legend: {")
        JSArr.AppendLine("show: " & If(ShowLegend, "true", "false"))
        JSArr.AppendLine("}")
        JSArr.AppendLine("});")
        Return JSArr.ToString
    End Function
    Public Function GetDataArrays() As String
        Dim JSArr As New System.Text.StringBuilder
        Dim cg As New HTMLHelper.ColorGenerator
        Dim JSData As New System.Text.StringBuilder
        Dim JSArrTemp As System.Text.StringBuilder
        Dim cnt = 1
        ' Exit For ends the loop after the first series key, so only that series is drawn and any
        ' others are ignored. Each of its points becomes one slice; for example, Cash=30 and
        ' Card=70 give two slices with the next two colours.
        For Each ser In Consolidator.Points.Series.Keys
            JSData = New System.Text.StringBuilder
            JSData.Append("var datapie = [")
            JSArrTemp = New System.Text.StringBuilder
            For Each p As KeyValuePair(Of String, Double) In Consolidator.Points.Series(ser)
                If JSArrTemp.Length > 0 Then
                    JSArrTemp.Append(",")
                End If

                JSArrTemp.AppendLine("{label:""" & JsText(p.Key) & """, data:" & Convert.ToString(p.Value, System.Globalization.CultureInfo.InvariantCulture) & ",color:" & cg.NextColor & "}")
            Next
            JSData.Append(JSArrTemp.ToString)
            JSData.Append("];")
            JSArr.AppendLine(JSData.ToString)
            cnt += 1
            Exit For
        Next
        ' With no series the loop never runs, so an empty datapie is written and the $.plot call
        ' still receives a defined array.
        If JSArr.Length = 0 Then
            JSArr.AppendLine("var datapie = [];")
        End If
        Return JSArr.ToString
    End Function

End Class
