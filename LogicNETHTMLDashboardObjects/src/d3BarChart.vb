' Renders a grouped bar chart as an HTML container plus a generated JavaScript function that draws
' into it with d3 and NVD3's multiBarChart. Build runs the steps in a fixed order. It resets
' ErrorMessage and gets the script from GenScript, which consolidates DataSource and builds the
' labels, ticks and series arrays through PrepareData and GetDataArrays. ToHTML then picks a chart
' container or an error box from whatever ErrorMessage GenScript left. When a BaseChart is
' attached, its Parent is borrowed first and every result is copied back onto it.
Imports System
Imports System.Collections.Generic
Imports System.Text
Imports System.Web.Script.Serialization
Imports System.Web
Imports Logic.NET.DataSetQueryEngine
Imports System.Data

<Serializable()>
Public Class d3BarChart : Inherits dbChartBase

    Private TempSeriesType As New List(Of dbChart.SeriesType)

    Public Overrides Sub Build()

        ' Parent is settled before ToHTML runs, because a missing Parent makes ToHTML wrap the
        ' output in its own grid column.
        If BaseChart IsNot Nothing Then
            If Parent Is Nothing Then
                Parent = BaseChart.Parent
            End If
        End If

        LstJSFiles.Clear()
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/d3/d3.min.js""></script>")
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/nvd3/build/nv.d3.js""></script>")

        ' This is reset first because GenScript only sets ErrorMessage on failure, and both the
        ' FunctionCall choice and ToHTML read it afterwards.
        ErrorMessage = ""
        Script = GenScript()
        If Trim(ErrorMessage) = "" Then
            ' The function is only called when generation succeeded; on error no function was
            ' emitted.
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
    ''' The plain-ID div is what the script's d3.select('#ID') draws into; an error gets an ID_error
    ''' div holding the message instead.
    ''' </summary>
    Private Function ToHTML() As String
        Dim sb As New StringBuilder

        If Trim(ErrorMessage) <> "" Then
            sb.AppendLine("<div id=""" & ID & "_error"" class=""" & ChartHeightStyle & """ style=""padding:  0px; position: relative;"">")
            sb.AppendLine(ErrorMessage)
            sb.AppendLine("</div>")
        Else
            sb.AppendLine("<div id=""" & ID & """ class=""" & ChartHeightStyle & """ style=""padding: 0px; position: relative;"">")
            sb.AppendLine("</div>")
        End If

        Dim HTML As String = sb.ToString
        ' Without a Parent the fragment gets its own Bootstrap grid column, a quarter of the row
        ' wide on medium screens and half on small ones.
        If Parent Is Nothing Then
            HTML = "<div class=""col-md-3 col-sm-6"">" & vbNewLine & sb.ToString & "</div>"
        End If
        Return HTML
    End Function


    ''' <summary>
    ''' Returns an empty script and sets ErrorMessage when DataSource is null or has no rows, or
    ''' when any step throws. Otherwise it wraps PrepareData's statements in a named function that
    ''' hands them to nv.addGraph.
    ''' </summary>
    Private Function GenScript() As String
        Try

            If DataSource Is Nothing OrElse DataSource.Rows.Count = 0 Then
                ErrorMessage = "Not Data Available"
                Return ""
            End If


            Dim sb As New StringBuilder

            sb.AppendLine("var " & functionID & "= function () {")
            sb.AppendLine("    ""use strict"";")
            sb.AppendLine("    nv.addGraph(function() {")
            sb.AppendLine("        " & PrepareData())
            sb.AppendLine("    });")
            sb.AppendLine("};")

            Return sb.ToString

        Catch ex As Exception
            ErrorMessage = "Not Data Available"
        End Try

        Return ""
    End Function

    Public Sub New()
        ' A preset ID is kept; otherwise 'c_' plus a hyphen-free 32-hex-digit GUID gives a unique
        ' id usable in the '#ID' selector.
        If Trim(_ID) = "" Then
            _ID = "c_" & Guid.NewGuid.ToString("N")
        End If
    End Sub

    Private Function PrepareData() As String


        Consolidator.Consolidate(DataSource)


        Dim IsTime As Boolean = False

        Dim MaxValue As Double = Consolidator.Points.MaxValue

        Dim sb As New StringBuilder



        'hay que generar un arreglo con los label

        Dim sbJSLabel As New StringBuilder

        ' xLabel lists the label texts in Labels' iteration order, and the tick formatter maps a
        ' numeric x back with xLabel[d], so each label's value must equal its position here. For
        ' example, Labels {Jan:0, Feb:1} gives xLabel ["Jan","Feb"] and ticks [0,1].
        sbJSLabel.Append("var xLabel = [")
        Dim n As Integer = 1

        For Each kv In Consolidator.Points.Labels ' the key here is the actual label and the value is the consecutive
            If n > 1 Then sbJSLabel.Append(",")
            sbJSLabel.AppendLine("""" & HttpUtility.JavaScriptStringEncode(kv.Key) & """")
            n += 1
        Next
        sbJSLabel.Append("];")
        sb.AppendLine(sbJSLabel.ToString)
        '----------------------------------------------------
        Dim sbticks As New StringBuilder
        sbticks.Append("[")
        n = 1
        For Each kv In Consolidator.Points.Labels
            If n > 1 Then sbticks.Append(",")
            sbticks.Append(kv.Value)
            n += 1
        Next
        sbticks.Append("]")

        sb.AppendLine(GetDataArrays())

        sb.AppendLine("var lineChart = nv.models.multiBarChart()")
        sb.AppendLine("    .options({")
        sb.AppendLine("            transitionDuration: 300,")
        sb.AppendLine("            useInteractiveGuideline: true")
        sb.AppendLine("        });")


        sb.AppendLine("lineChart.xAxis.tickValues(" & sbticks.ToString & ")")
        sb.AppendLine("     .tickFormat(function (d) {")
        sb.AppendLine("     return xLabel[d]")
        sb.AppendLine("    });")

        sb.AppendLine("lineChart.xAxis.rotateLabels(" & LabelRotation & ");")


        If Trim(Consolidator.LabelCol) <> "" Then
            sb.AppendLine("    lineChart.xAxis.axisLabel('" & HttpUtility.JavaScriptStringEncode(Consolidator.LabelCol) & "');")
        Else
            sb.AppendLine("    lineChart.xAxis.axisLabel('Data');")
        End If


        sb.AppendLine("")
        ' The svg goes inside the div from ToHTML; windowResize re-runs update on resize, and the
        ' chart is returned to nv.addGraph.
        sb.AppendLine("d3.select('#" & ID & "').append('svg')")
        sb.AppendLine("    .datum(data)")
        sb.AppendLine("    .call(lineChart);")
        sb.AppendLine("nv.utils.windowResize(lineChart.update);")
        sb.AppendLine(" return lineChart;")

        Return sb.ToString
    End Function


    Private Function GetDataArrays()

        Dim sb As New System.Text.StringBuilder
        Dim sbDataSeries As New System.Text.StringBuilder
        Dim GC As New HTMLHelper.ColorGenerator

        Dim sbData As New System.Text.StringBuilder

        Dim n As Integer = 1
        For Each Part In Consolidator.Points.Series.Keys

            sbData = New System.Text.StringBuilder
            sbData.Append("var data" & n & "=[")

            Dim sbDataPoints As New System.Text.StringBuilder
            For Each kv In Consolidator.Points.Series(Part)
                If sbDataPoints.Length > 0 Then
                    sbDataPoints.Append(",")
                End If
                ' x is the label's numeric position, and y uses the invariant culture so decimals
                ' keep a dot in JavaScript whatever the server culture. For example, Jan=5.5 and
                ' Feb=3 give var data1=[{x: 0, y:5.5},{x: 1, y:3}].
                sbDataPoints.AppendLine("{x: " & Consolidator.Points.Labels(kv.Key) & ", y:" & Convert.ToString(kv.Value, System.Globalization.CultureInfo.InvariantCulture) & "}")

            Next
            sbData.Append(sbDataPoints.ToString)
            sbData.Append("];")

            If sbDataSeries.Length > 0 Then
                sbDataSeries.Append(",")
            End If
            sbDataSeries.AppendLine("{")

            ' Series types are read by series position (n-1), so a non-empty list needs an entry
            ' for every series; with an empty list, UseAsAreaChart applies to all series.
            If Consolidator.SeriesTypes.Count > 0 Then
                If Consolidator.SeriesTypes(n - 1) = dbChart.SeriesType.Area Then
                    sbDataSeries.AppendLine(" area:true,")
                End If
            Else
                If UseAsAreaChart Then
                    sbDataSeries.AppendLine(" area:true,")
                End If
            End If

            sbDataSeries.AppendLine(" values: data" & n & ",")
            sbDataSeries.AppendLine(" key: """ & HttpUtility.JavaScriptStringEncode(Part) & """,") ' Name of Bar or Line
            ' A new ColorGenerator per call means colors restart on every build and follow series
            ' order.
            sbDataSeries.AppendLine(" color: " & GC.NextColor()) ' Color of Bar or Line
            sbDataSeries.AppendLine("}")


            sb.AppendLine(sbData.ToString)
            n += 1
        Next

        Dim sbData2 As String = "var data = [" & vbNewLine & sbDataSeries.ToString & vbNewLine & "];"

        Return sb.ToString & vbNewLine & sbData2
    End Function


End Class
