' Renders a line chart, or a combined line-and-bar chart, as an HTML container plus a generated
' JavaScript function that draws it with d3 and NVD3. Build resets ErrorMessage, then gets the
' script from GenScript, which consolidates DataSource and runs PrepareData. PrepareData settles
' LinePlusBar from the consolidated series types before calling GetDataArrays, which reads that
' flag to mark bar series. ToHTML then chooses a chart container or an error box from
' ErrorMessage. With a BaseChart attached, its Parent is borrowed first and the results are copied
' back onto it.
Imports System
Imports System.Collections.Generic
Imports System.Text
Imports System.Web.Script.Serialization
Imports System.Web
Imports Logic.NET.DataSetQueryEngine
Imports System.Data

Public Class d3LineChart : Inherits dbChartBase

    ''' <summary>
    ''' Selects linePlusBarChart instead of lineChart. The caller can set it, and PrepareData also
    ''' switches it on when any series type is Column; nothing in this class turns it back off.
    ''' </summary>
    Public Property LinePlusBar As Boolean

    ''' <summary>
    ''' Series names, matched ignoring case, that become bars in line-plus-bar mode; consulted only
    ''' when the consolidator supplies no series types.
    ''' </summary>
    Private DicBarSeries As New HashSet(Of String)(StringComparer.CurrentCultureIgnoreCase)
    Public Sub AddBarSeriesField(ByVal FieldName As String)
        If DicBarSeries.Contains(FieldName) = False Then
            DicBarSeries.Add(FieldName)
        End If
    End Sub


    Public Overrides Sub Build()
        If BaseChart IsNot Nothing Then
            If Parent Is Nothing Then
                Parent = BaseChart.Parent
            End If
        End If

        LstJSFiles.Clear()
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/d3/d3.min.js""></script>")
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/nvd3/build/nv.d3.js""></script>")

        ' This is reset first because GenScript only sets ErrorMessage on failure, and both
        ' FunctionCall and ToHTML read it afterwards.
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

    Private Function ToHTML() As String
        Dim sb As New StringBuilder

        ' The script targets the plain-ID div; on error an ID_error div shows the message and,
        ' with an empty FunctionCall, nothing is drawn.
        If Trim(ErrorMessage) <> "" Then
            sb.AppendLine("<div id=""" & ID & "_error"" class=""" & ChartHeightStyle & """ " & " style=""padding: 0px; position: relative;"">")
            sb.AppendLine(ErrorMessage)
            sb.AppendLine("</div>")
        Else
            sb.AppendLine("<div id=""" & ID & """ class=""" & ChartHeightStyle & """ " & " style=""padding: 0px; position: relative;"">")
            sb.AppendLine("</div>")
        End If

        Dim HTML As String = sb.ToString
        If Parent Is Nothing Then
            HTML = "<div class=""col-md-3 col-sm-6"">" & vbNewLine & sb.ToString & "</div>"
        End If
        Return HTML
    End Function

    Private Function GenScript() As String


        Try

            ' Null or empty data, or any exception during generation, yields an empty script plus
            ' ErrorMessage rather than a thrown error.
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
        ' A preset ID is kept; otherwise 'c_' plus a hyphen-free GUID gives a unique id for the
        ' '#ID' selector.
        If Trim(_ID) = "" Then
            _ID = "c_" & Guid.NewGuid.ToString("N")
        End If
    End Sub

    Private Function PrepareData() As String

        Dim RecordCount As Integer = DataSource.Rows.Count

        ' This must run before everything below, which reads the points, series types and label
        ' column it produces.
        Consolidator.Consolidate(DataSource)

        Dim IsTime As Boolean = False

        Dim MaxValue As Double = Consolidator.Points.MaxValue

        Dim sb As New StringBuilder

        'hay que generar un arreglo con los label

        Dim sbJSLabel As New StringBuilder

        sbJSLabel.Append("var xLabel = [")
        Dim n As Integer = 1

        ' The tick formatter maps x back to text with xLabel[d], so each label's value must equal
        ' its position in this iteration order. For example, Labels {Q1:0, Q2:1} gives xLabel
        ' ["Q1","Q2"] and ticks [0,1].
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


        ' This must run before GetDataArrays, which reads LinePlusBar to decide which series get
        ' bar: true.
        If Consolidator.SeriesTypes.Count > 0 Then
            For Each st In Consolidator.SeriesTypes
                If st = dbChart.SeriesType.Column Then
                    LinePlusBar = True
                End If
            Next
        End If

        sb.AppendLine(GetDataArrays())

        ' The variable is named lineChart in both cases, so the shared axis and rendering code
        ' below works for either model.
        If LinePlusBar Then
            sb.AppendLine("var lineChart = nv.models.linePlusBarChart()")
        Else
            sb.AppendLine("var lineChart = nv.models.lineChart()")
        End If

        sb.AppendLine("    .options({")
        sb.AppendLine("            transitionDuration: 300,")
        sb.AppendLine("            useInteractiveGuideline: true")
        sb.AppendLine("        });")


        sb.AppendLine("lineChart.xAxis.tickValues(" & sbticks.ToString & ")")
        sb.AppendLine("     .tickFormat(function (d) {")
        sb.AppendLine("     return xLabel[d]")
        sb.AppendLine("    });")

        sb.AppendLine("lineChart.xAxis.rotateLabels(" & LabelRotation & ");")


        ' The axis title is the label column's name, or 'Data' when it is blank.
        If Trim(Consolidator.LabelCol) <> "" Then
            sb.AppendLine("    lineChart.xAxis.axisLabel('" & HttpUtility.JavaScriptStringEncode(Consolidator.LabelCol) & "');")
        Else
            sb.AppendLine("    lineChart.xAxis.axisLabel('Data');")
        End If


        sb.AppendLine("")
        ' Draws into the container div from ToHTML; windowResize re-runs update on resize, and the
        ' chart is returned to nv.addGraph.
        sb.AppendLine("d3.select('#" & ID & "').append('svg')")
        sb.AppendLine("    .datum(data)")
        sb.AppendLine("    .call(lineChart);")
        sb.AppendLine("nv.utils.windowResize(lineChart.update);")
        sb.AppendLine(" return lineChart;")


        Return sb.ToString
    End Function


    Public Function GetDataArrays()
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
                ' x is the label's position and y is invariant-culture text, so a value of 2.5 at
                ' label position 3 gives {x: 3, y:2.5}.
                sbDataPoints.AppendLine("{x: " & Consolidator.Points.Labels(kv.Key) & ", y:" & Convert.ToString(kv.Value, System.Globalization.CultureInfo.InvariantCulture) & "}")

            Next
            sbData.Append(sbDataPoints.ToString)
            sbData.Append("];")

            If sbDataSeries.Length > 0 Then
                sbDataSeries.Append(",")
            End If
            sbDataSeries.AppendLine("{")

            ' Series types are indexed by series position, so a non-empty list needs an entry for
            ' every series.
            If Consolidator.SeriesTypes.Count > 0 Then
                If Consolidator.SeriesTypes(n - 1) = dbChart.SeriesType.Area Then
                    sbDataSeries.AppendLine(" area:true,")
                End If
            Else
                If UseAsAreaChart Then
                    sbDataSeries.AppendLine(" area:true,")
                End If
            End If

            ' In line-plus-bar mode with series types, Column series become bars. Without series
            ' types, the first series is the bar if no field was registered through
            ' AddBarSeriesField; otherwise every registered series is a bar. For example, series
            ' Sales and Cost with AddBarSeriesField("cost") makes Cost the bar.
            If LinePlusBar Then
                If Consolidator.SeriesTypes.Count > 0 Then
                    If Consolidator.SeriesTypes(n - 1) = dbChart.SeriesType.Column Then
                        sbDataSeries.AppendLine(" bar: true,")
                    End If
                Else
                    If DicBarSeries.Count = 0 Then
                        If n = 1 Then
                            sbDataSeries.AppendLine(" bar: true,")
                        End If
                    Else
                        If DicBarSeries.Contains(Part) Then
                            sbDataSeries.AppendLine(" bar: true,")
                        End If
                    End If

                End If

            End If

            sbDataSeries.AppendLine(" values: data" & n & ",")
            sbDataSeries.AppendLine(" key: """ & HttpUtility.JavaScriptStringEncode(Part) & """,") ' Name of Bar or Line
            ' Colors restart with each call and follow series order.
            sbDataSeries.AppendLine(" color: " & GC.NextColor()) ' Color of Bar or Line
            sbDataSeries.AppendLine("}")


            sb.AppendLine(sbData.ToString)
            n += 1
        Next

        Dim sbData2 As String = "var data = [" & vbNewLine & sbDataSeries.ToString & vbNewLine & "];"

        Return sb.ToString & vbNewLine & sbData2
    End Function

End Class
