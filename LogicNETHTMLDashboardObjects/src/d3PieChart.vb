' Builds an NVD3 pie or donut chart as an empty container div plus a JavaScript function that
' draws into it. Build resets the script-tag list and ErrorMessage, then calls GenScript, which
' calls PrepareData; PrepareData runs Consolidator over DataSource and then GetDataArrays, which
' turns the first consolidated series into the data array. Build then calls ToHTML, which picks
' the chart div or an error div from ErrorMessage, so GenScript must run first. When a BaseChart
' is attached, the results are copied onto it so it renders this chart's output.
Imports System.Text
Imports System.Drawing
Imports Logic.NET.DataSetQueryEngine
Public Class d3PieChart
    Inherits dbChartBase
    ''' <summary>
    ''' When true, PrepareData adds donut(true) with a hole ratio of 0.35.
    ''' </summary>
    Public Property PlotAsDonought As Boolean
    ''' <summary>
    ''' On by default; when false no labelType call is emitted and NVD3 keeps its own label type.
    ''' </summary>
    Public Property ShowLabelsAsPercent As Boolean = True

    Public Overrides Sub Build()
        If BaseChart IsNot Nothing Then
            ' A chart built for a BaseChart takes that chart's Parent when it has none, which
            ' decides whether ToHTML adds the grid-column wrapper.
            If Parent Is Nothing Then Parent = BaseChart.Parent
        End If
        ' Cleared first so that repeated Build calls do not pile up duplicate script tags; the
        ' <<DOMAIN>> token is kept as literal text.
        Me.LstJSFiles.Clear()
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/d3/d3.min.js""></script>")
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/nvd3/build/nv.d3.js""></script>")
        ' Reset here because GenScript only sets ErrorMessage on failure, and both FunctionCall
        ' and ToHTML branch on it.
        Me.ErrorMessage = ""
        Me.Script = GenScript()
        If Trim(Me.ErrorMessage) = "" Then
            Me.FunctionCall = functionID & "();"
        Else
            Me.FunctionCall = ""
        End If
        Me.HTML = ToHTML()
        If BaseChart IsNot Nothing Then
            BaseChart.HTML = Me.HTML
            BaseChart.Script = Me.Script
            BaseChart.FunctionCall = Me.FunctionCall
            ' BaseChart gets the same list object, not a copy.
            BaseChart.LstJSFiles = Me.LstJSFiles
        End If
    End Sub

    Private Function ToHTML() As String
        Dim SB As New StringBuilder()
        If Trim(Me.ErrorMessage) <> "" Then

            ' On error the div shows the message and its id gets an "_error" suffix instead of the
            ' chart id.
            SB.AppendLine("<div id=""" & Me.ID & "_error"" class=""" & Me.ChartHeightStyle & """  style=""padding: 0px; position: relative;"">")
            SB.AppendLine(Me.ErrorMessage)
            SB.AppendLine("</div>")
        Else
            SB.AppendLine("<div id=""" & Me.ID & """ class=""" & Me.ChartHeightStyle & """  style=""padding: 0px; position: relative;"">")
            SB.AppendLine("</div>")
        End If
        Dim result As String = SB.ToString
        ' A chart without a Parent stands alone, so it is wrapped in a Bootstrap grid column; a
        ' chart inside a Parent returns the bare div.
        If Parent Is Nothing Then
            result = "<div class=""col-md-3 col-sm-6"">" & vbNewLine & SB.ToString & "</div>"
        End If

        Return result
    End Function

    Private Function GenScript() As String
        Try
            ' A missing or empty table leaves Script empty, so Build also leaves FunctionCall
            ' empty.
            If Me.DataSource Is Nothing OrElse Me.DataSource.Rows.Count = 0 Then
                Me.ErrorMessage = "Not Data Available"
                Return ""
            End If
            Dim SB As New StringBuilder()
            ' Declares a variable named functionID, which is what the FunctionCall set in Build
            ' invokes; the drawing code runs inside the nv.addGraph callback.
            SB.AppendLine("var " & functionID & "= function () {")
            SB.AppendLine("    ""use strict"";")
            SB.AppendLine("    nv.addGraph(function() {")
            SB.AppendLine("        " & PrepareData())
            SB.AppendLine("    });")
            SB.AppendLine("};")

            Return SB.ToString
        Catch ex As Exception
            Me.ErrorMessage = "Not Data Available"
        End Try
        Return ""
    End Function

    Sub New()
        If Trim(_ID) = "" Then
            ' Format "N" gives 32 hex digits with no dashes, so the id works both as an HTML id
            ' and as the '#id' selector in PrepareData.
            _ID = "c_" + Guid.NewGuid().ToString("N")
        End If
    End Sub


    Private Function PrepareData() As String
        Dim nDataRow As Integer = DataSource.Rows.Count
        ' Fills Consolidator.Points, which GetDataArrays reads right after, so this call has to
        ' come first.
        Consolidator.Consolidate(DataSource)
        Dim UseSuffix As Boolean = False


        Dim SB As New StringBuilder()
        SB.AppendLine(GetDataArrays())

        SB.AppendLine("var piechart = nv.models.pieChart()")
        SB.AppendLine(".x(function (d) { return d.label })")
        SB.AppendLine(".y(function (d) { return d.value })")
        SB.AppendLine(".showLabels(" & If(ShowLabel, "true", "false") & ")")

        ' None hides the legend; Left keeps NVD3's default place; any other position moves the
        ' legend to the top.
        If LegendPosition = enumLegendPosition.None Then
            SB.AppendLine(".showLegend(false)")
        Else
            SB.AppendLine(".showLegend(" & If(ShowLegend, "true", "false") & ")")
            If LegendPosition <> enumLegendPosition.Left Then
                SB.AppendLine(".legendPosition(""top"")")
            End If
        End If
        If PlotAsDonought Then
            SB.AppendLine(".donut(true)")
            SB.AppendLine(".donutRatio(0.35)")

        End If

        If ShowLabelsAsPercent = True Then
            SB.AppendLine(".labelType(""percent"")")
        End If
        ' Slices below 5% of the total get no label; the semicolon ends the chain started at "var
        ' piechart".
        SB.AppendLine(" .labelThreshold(.05);")
        ' Draws into the div that ToHTML emits with the same ID, bound to the data variable
        ' written by GetDataArrays.
        SB.AppendLine("d3.select('#" & Me.ID & "').append('svg')")
        SB.AppendLine("    .datum(data)")
        SB.AppendLine("    .call(piechart);")
        SB.AppendLine("nv.utils.windowResize(piechart.update);")
        SB.AppendLine(" return piechart;")

        Return SB.ToString
    End Function

    Public Function GetDataArrays()
        Dim SB As New StringBuilder
        Dim SB1 As New StringBuilder
        Dim ClrGen As New HTMLHelper.ColorGenerator
        Dim SB11 As New StringBuilder
        Dim nSeries As Integer = 1
        ' Only the first series is used; the check stops the loop when it reaches the second key.
        For Each sKey As String In Consolidator.Points.Series.Keys
            If nSeries > 1 Then Exit For
            SB11 = New StringBuilder
            Dim SBSeries As New StringBuilder
            Dim nPoint As Integer = 0
            For Each Pr As KeyValuePair(Of String, Double) In Consolidator.Points.Series(sKey)
                If SBSeries.Length > 0 Then SBSeries.Append(",")
                ' Values are written with the invariant culture so the decimal separator is always
                ' '.', and labels go through EncodeJsString because they sit inside single quotes.
                SBSeries.AppendLine("{'label': '" & EncodeJsString(Pr.Key) & "', 'value':" & Pr.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", 'color':" & ClrGen.NextColor & "}")
                nPoint += 1
                ' nPoint is incremented before this check, so the loop stops after the 16th slice;
                ' for example, 20 points give 16 slices plus one Others entry.
                If nPoint > 15 Then Exit For
            Next
            Dim Lbls As List(Of String) = Consolidator.Points.Series(sKey).Keys.ToList
            Dim Vls As List(Of Double) = Consolidator.Points.Series(sKey).Values.ToList

            Dim TotOHer As Decimal = 0
            ' Sums the values from index nPoint on, which assumes Values.ToList returns them in
            ' the same order the loop above enumerated them.
            For i As Integer = nPoint To Vls.Count - 1
                TotOHer += Vls(i)
            Next

            ' Others is added only when the remainder is positive, so a remainder that sums to
            ' zero or less is dropped.
            If TotOHer > 0 Then
                If SBSeries.Length > 0 Then SBSeries.Append(",")
                SBSeries.AppendLine("{'label': 'Others', 'value':" & TotOHer.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", 'color':" & ClrGen.NextColor & "}")
            End If


            SB11.Append(SBSeries.ToString)
            SB.AppendLine(SB11.ToString)
            nSeries += 1
        Next

        ' The slices form one flat array of objects, which is the shape the pie model reads
        ' through its x and y accessors.
        Dim Res As String = "var data = [" & vbNewLine & SB.ToString & vbNewLine & "];"

        Return Res

    End Function

    Private Shared Function EncodeJsString(ByVal s As String) As String
        Dim SB As New StringBuilder()
        For Each ch As Char In If(s, "")
            Dim code As Integer = AscW(ch)
            If ch = "\"c OrElse ch = "'"c OrElse ch = """"c OrElse ch = "<"c OrElse ch = ">"c OrElse ch = "&"c OrElse
                code < 32 OrElse code = &H2028 OrElse code = &H2029 Then
                SB.Append("\u" & code.ToString("x4"))
            Else
                SB.Append(ch)
            End If
        Next
        Return SB.ToString()
    End Function
End Class
