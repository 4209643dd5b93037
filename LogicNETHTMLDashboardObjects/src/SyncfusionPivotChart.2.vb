' Turns a DataTable into a client-side pivot chart for a dashboard. Build gathers the stylesheet
' and script includes, then calls GenScript. GenScript serializes the data to a JavaScript array
' and emits a jQuery ready handler that sets up the ejPivotChart widget, and ToHTML then renders
' the container div. The widget options come from helper fragments added in a fixed order: chart
' area, border, axes, palette or theme, then data and display settings. All but the last fragment
' end in a comma, so together they form one object literal. ErrorMessage is shared state:
' GenScript sets it, and ToHTML reads it to choose between the chart container and an error div.
Imports System.Web.Script.Serialization

<Serializable()> _
Public Class SyncfusionPivotChart
    Inherits dbChartBase


    ''' <summary>
    ''' Building HTML and JS and all variables to be used later.
    ''' </summary>
    Public Overrides Sub Build()
        ' Parent is taken from BaseChart when unset; ToHTML adds its grid-column wrapper only when
        ' Parent stays Nothing.
        If BaseChart IsNot Nothing Then
            If Parent Is Nothing Then Parent = BaseChart.Parent
        End If

        ' Clearing first keeps repeated Build calls from piling up duplicate includes.
        LstJSFiles.Clear()
        LstJSFiles.Clear()

        LstJSFiles.Add("<link href=""http://js.syncfusion.com/demos/web/content/bootstrap.min.css"" rel=""stylesheet"">")
        LstJSFiles.Add("<link href=""http://cdn.syncfusion.com/16.1.0.37/js/web/flat-azure/ej.web.all.min.css"" rel=""stylesheet"">")

        ' The theme stylesheet is linked after the default one, so its rules take precedence under
        ' normal CSS cascade order.
        If BaseChart IsNot Nothing Then
            If Trim(BaseChart.ChartTheme) <> "" Then
                LstJSFiles.Add("<link href=""http://cdn.syncfusion.com/16.1.0.37/js/web/" & Trim(BaseChart.ChartTheme) & "/ej.web.all.min.css"" rel=""stylesheet"">")
            End If
        End If

        ' jQuery must load before the easing, jsrender and widget bundles, because those extend
        ' the jQuery object.
        LstJSFiles.Add("<script src=""http://cdn.syncfusion.com/js/assets/external/jquery-1.10.2.min.js""></script>")
        LstJSFiles.Add("<script src=""http://cdn.syncfusion.com/js/assets/external/jquery.easing.1.3.min.js""></script>")
        LstJSFiles.Add("<script src=""http://cdn.syncfusion.com/js/assets/external/jsrender.min.js""></script>")
        LstJSFiles.Add("<script src=""http://cdn.syncfusion.com/16.1.0.37/js/web/ej.web.all.min.js""></script>")


        ' GenScript must run before ToHTML, since it is what sets ErrorMessage when the data is
        ' empty or building fails.
        Script = GenScript()

        If Trim(ErrorMessage) = "" Then
            FunctionCall = functionID & "();"
        Else
            FunctionCall = ""
        End If

        ' FunctionCall ends up empty here, and the generated script starts itself through its own
        ' jQuery ready handler.
        FunctionCall = ""
        HTML = ToHTML()

        ' When a wrapper chart exists, it receives every output of this build, so callers can read
        ' the results from either object.
        If BaseChart IsNot Nothing Then
            BaseChart.HTML = HTML
            BaseChart.Script = Script
            BaseChart.FunctionCall = FunctionCall
            BaseChart.LstJSFiles = LstJSFiles
        End If

    End Sub

    ''' <summary>
    ''' Generating chart HTML container
    ''' </summary>
    Private Function ToHTML() As String
        Dim sb = New Text.StringBuilder

        ' In the error case the div gets ID plus "_error" and shows the message; the script is
        ' empty then, so no widget binds to it.
        If Trim(ErrorMessage) <> "" Then
            sb.AppendLine("<div id=""" & ID & "_error"" class=""" & ChartHeightStyle & """ style=""padding:  0px; position: relative;"">")
            sb.AppendLine(ErrorMessage)
            sb.AppendLine("</div>")
        Else
            sb.AppendLine("<div id=""" & ID & """ class=""" & ChartHeightStyle & """ style=""padding: 0px; position: relative;"">")
            sb.AppendLine("</div>")
        End If


        Dim Result = sb.ToString
        ' A standalone chart is wrapped in a Bootstrap grid column, giving an outer div with
        ' classes "col-md-3 col-sm-6" around the container.
        If Parent Is Nothing Then
            Result = "<div class=""col-md-3 col-sm-6"">" & vbCrLf & sb.ToString & "</div>"
        End If
        Return Result
    End Function

    ''' <summary>
    ''' This Function will Generate the Script for the chart
    ''' </summary>
    Private Function GenScript() As String
        Try

            ' A null or row-less table yields an empty script plus a message; Build still renders
            ' the container, which then shows that message.
            If DataSource Is Nothing OrElse DataSource.Rows.Count = 0 Then
                ErrorMessage = "Not Data Available"
                Return ""
            End If


            Dim sb As New Text.StringBuilder
            ' The rows become an array of objects keyed by column name, and the dataSource option
            ' refers to it by the name pivotData.
            VarDataSourceStr = "var pivotData= " & GetJson(DataSource) & ";"


            ' The ready handler defers widget creation until the DOM holds the container div that
            ' ToHTML emits.
            sb.AppendLine("$(function () {")
            sb.AppendLine(VarDataSourceStr)
            sb.AppendLine("$(""#" & ID & """).ejPivotChart(")
            sb.AppendLine("{")

            ' Chart-specific background text wins; otherwise the page-level ChartBackground is
            ' used, e.g. "#fff" gives chartArea: { background: "#fff" },.
            If Trim(Style.Background.ToString) <> "" Then
                sb.AppendLine("chartArea:")
                sb.AppendLine("{")
                sb.AppendLine(Style.Background.ToString & " ")
                sb.AppendLine("},")
            Else
                If BaseChart IsNot Nothing AndAlso BaseChart.DashboardPage IsNot Nothing Then
                    If Trim(BaseChart.DashboardPage.ChartBackground) <> "" Then
                        sb.AppendLine("chartArea:")
                        sb.AppendLine("{")
                        sb.AppendLine("background: """ & BaseChart.DashboardPage.ChartBackground & """ ")
                        sb.AppendLine("},")
                    End If

                End If
            End If

            ' The border text sits at the top level of the options object, so it must already be
            ' in property form.
            If Trim(Style.Border.ToString) <> "" Then
                sb.AppendLine(Style.Border.ToString & ", ")
            End If

            ' Each helper's fragment ends in a comma except PrepareData's. PrepareData's output
            ' closes the legend object, the first "});" closes the widget call, and the second
            ' closes the ready handler.
            sb.AppendLine(PrimaryXAxis())
            sb.AppendLine(PrimaryYAxis())
            sb.AppendLine(GetPallete)
            sb.AppendLine(PrepareData())

            sb.AppendLine("});")
            sb.AppendLine("});")
            Return sb.ToString
        Catch ex As Exception
            ErrorMessage = "Not Data Available"
            Return ""
        End Try

    End Function

    Private Function GetPallete() As String
        ' Precedence runs from an explicit ColorPallet, to the BaseChart theme name, to a fixed
        ' 15-colour list. ColorPallet must already be a comma-separated list of quoted colours,
        ' because it is placed inside the brackets as-is.
        If Trim(Style.ColorPallet) <> "" Then
            Return " palette: [ " & Style.ColorPallet & "], "
        Else
            ' Appending "" makes Trim treat a Nothing theme as empty instead of failing.
            If BaseChart IsNot Nothing AndAlso Trim(BaseChart.ChartTheme & "") <> "" Then
                Return " theme : '" & BaseChart.ChartTheme & "' ,"
            Else
                Return " palette: [ ""#093"",""#f90"",""#e94648"",""#69d2e7"",""#6a4a82"",""#f6b63f"",""#e27f2e"",""#c5c249"",""#cc99ff"",""#005276"",""#6699ff"",""#c39"",""#f06"",""#8bc652"",""#6fabb0""], "
            End If
        End If

    End Function

    ''' <summary>
    ''' The primaryXAxis object is built from the axis style text, then a title holding optional
    ''' font text and the wrapper's x-axis title, or "" when there is no wrapper.
    ''' </summary>
    Private Function PrimaryXAxis() As String
        Dim sb As New Text.StringBuilder
        sb.AppendLine("primaryXAxis:")
        sb.AppendLine("{")
        Dim myStyle = Style.xAxis.ToString

        If Trim(myStyle) <> "" Then
            sb.AppendLine(myStyle & ",")
        End If

        sb.AppendLine("    title: { ")
        If Style.xAxis.TitleFontStr <> "" Then
            sb.AppendLine(Style.xAxis.TitleFontStr & ",")
        End If
        sb.AppendLine("    text: """ & If(BaseChart Is Nothing, "", BaseChart.xAxisTitle) & """ ")

        sb.AppendLine("    }")

        sb.AppendLine("    },")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Like PrimaryXAxis, but after the title it appends the page's ChartAxisStyle with a leading
    ''' comma. This reads this object's own DashboardPage, not BaseChart's.
    ''' </summary>
    Private Function PrimaryYAxis() As String
        Dim sb As New Text.StringBuilder
        sb.AppendLine("primaryYAxis:")
        sb.AppendLine("{")

        Dim myStyle = Style.yAxis.ToString

        If Trim(myStyle) <> "" Then
            sb.AppendLine(myStyle & ",")
        End If

        sb.AppendLine("    title: { ")
        If Style.yAxis.TitleFontStr <> "" Then
            sb.AppendLine(Style.yAxis.TitleFontStr & ",")
        End If
        sb.AppendLine("    text: """ & If(BaseChart Is Nothing, "", BaseChart.yAxisTitle) & """ ")

        sb.AppendLine("    }")

        If DashboardPage IsNot Nothing Then
            If Trim(DashboardPage.ChartAxisStyle) <> "" Then
                sb.AppendLine("," & DashboardPage.ChartAxisStyle)

            End If
        End If

        sb.AppendLine("    },")

        Return sb.ToString
    End Function


    ''' <summary>
    ''' The returned text becomes a member name on ej.PivotChart.ChartTypes, so its spelling must
    ''' match that member. SemiPie shares "Pie", and any unlisted value falls back to "Column".
    ''' </summary>
    Private Function GetChartType(SeriesType As dbChartBase.dbPivotChartType) As String
        Select Case SeriesType
            Case dbChartBase.dbPivotChartType.Column
                Return "Column"
            Case dbChartBase.dbPivotChartType.Line
                Return "Line"
            Case dbChartBase.dbPivotChartType.Area
                Return "Area"
            Case dbChartBase.dbPivotChartType.Pie
                Return "Pie"
            Case dbChartBase.dbPivotChartType.bar
                Return "Bar"
            Case dbChartBase.dbPivotChartType.doughnut
                Return "Doughnut"
            Case dbChartBase.dbPivotChartType.SemiPie
                Return "Pie"
            Case dbChartBase.dbPivotChartType.pyramid
                Return "Pyramid"
            Case dbChartBase.dbPivotChartType.funnel
                Return "Funnel"
            Case dbChartBase.dbPivotChartType.bubble
                Return "Bubble"
            Case dbChartBase.dbPivotChartType.scatter
                Return "Scatter"
            Case dbChartBase.dbPivotChartType.stackingColumn
                Return "StackingColumn"
            Case dbChartBase.dbPivotChartType.stackingBar
                Return "StackingBar"

            Case dbChartBase.dbPivotChartType.stepline
                Return "StepLine"
            Case dbChartBase.dbPivotChartType.spline
                Return "Spline"
            Case dbChartBase.dbPivotChartType.stepArea
                Return "StepArea"
            Case dbChartBase.dbPivotChartType.splineArea
                Return "SplineArea"
            Case dbChartBase.dbPivotChartType.stackingArea
                Return "StackingArea"
            Case dbChartBase.dbPivotChartType.stackingArea100
                Return "StackingArea100"
            Case dbChartBase.dbPivotChartType.stackingSplineArea
                Return "StackingSplineArea"
            Case dbChartBase.dbPivotChartType.stackingSplineArea100
                Return "StackingSplineArea100"


            Case dbChartBase.dbPivotChartType.hiloopenclose
                Return "Hiloopenclose"
            Case dbChartBase.dbPivotChartType.candle
                Return "Candle"
            Case dbChartBase.dbPivotChartType.polar
                Return "Polar"
        End Select

        Return "Column"
    End Function

    Private TempSeriesType As New List(Of dbChart.SeriesType)
    ''' <summary>
    ''' Holds the data declaration from the last GenScript run; it is rewritten on each build.
    ''' </summary>
    Private VarDataSourceStr As String

    ''' <summary>
    ''' Each instance without an ID gets "c_" plus 32 hex digits, since the "N" format drops the
    ''' hyphens. The result is usable both as the DOM id and as the "#" selector.
    ''' </summary>
    Sub New()
        If Trim(_ID) = "" Then
            _ID = "c_" & Guid.NewGuid.ToString("N")
        End If
    End Sub

    ''' <summary>
    ''' This function will prepare the data
    ''' </summary>
    Private Function PrepareData() As String
        ' All data and display options come from GetDataArrays; this only passes its text on.
        Dim sb As New Text.StringBuilder
        sb.AppendLine(GetDataArrays())
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Columns are sorted into numeric and non-numeric groups, and the dictionaries drop any
    ''' repeated name. For example, Region (String), Year (Integer) and Sales (Decimal) give rows:
    ''' Region and values: Year, because only the first numeric column becomes the measure.
    ''' </summary>
    Private Function GetDataArrays() As String
        Dim sb As New Text.StringBuilder
        Dim sbRows As New Text.StringBuilder

        Dim sbColumn As New Text.StringBuilder
        Dim sbMeasures As New Text.StringBuilder
        Dim sbDataArrays As New Text.StringBuilder
        Dim sbField As New Text.StringBuilder

        Dim dicStringColumns As New Dictionary(Of String, String)
        Dim dicNumberColumns As New Dictionary(Of String, String)
        Dim MeasureCaption As String = ""
        For Each dc As DataColumn In DataSource.Columns
            ' The comparison is on the upper-cased name, so serial-number columns such as "sno" or
            ' "Sno_" are skipped whatever their case.
            If dc.ColumnName.ToUpper = "SNO_" OrElse dc.ColumnName.ToUpper = "S.NO." OrElse dc.ColumnName.ToUpper = "SNO." OrElse dc.ColumnName.ToUpper = "SNO" Then
                Continue For
            End If
            ' Only Integer, Short, Decimal and Double count as numeric; Long, Single, DateTime and
            ' every other type become row fields.
            If dc.DataType Is GetType(Integer) OrElse dc.DataType Is GetType(Short) OrElse dc.DataType Is GetType(Integer) OrElse dc.DataType Is GetType(Decimal) OrElse dc.DataType Is GetType(Double) OrElse dc.DataType Is GetType(Short) Then
                If Not dicNumberColumns.ContainsKey(dc.ColumnName) Then
                    dicNumberColumns.Add(dc.ColumnName, dc.ColumnName)
                End If

            Else
                If Not dicStringColumns.ContainsKey(dc.ColumnName) Then
                    dicStringColumns.Add(dc.ColumnName, dc.ColumnName)
                End If

            End If
        Next

        ' pivotData resolves because its var declaration is emitted earlier in the same
        ' ready-handler function.
        sbDataArrays.AppendLine("dataSource: {")
        sbDataArrays.AppendLine("data: pivotData,")

        ' Only the first numeric column becomes the measure, because of the Exit For. Its name is
        ' kept in MeasureCaption. With no numeric column, values stays empty and
        ' MeasureCaption stays "".
        For Each MyKey As String In dicNumberColumns.Values
            If sbMeasures.Length > 0 Then
                sbMeasures.Append(",")
            End If
            sbMeasures.Append("{fieldName: """ & MyKey & """,fieldCaption: """ & MyKey & """ }")
            MeasureCaption = MyKey
            Exit For
        Next

        ' Every non-numeric column becomes a row field, in column order, comma-joined.
        Dim tempL As List(Of String) = dicStringColumns.Values.ToList
        Dim idx As Integer = 0
        For idx = 0 To tempL.Count - 1
            If sbColumn.Length > 0 Then
                sbColumn.Append(",")
            End If
            sbColumn.Append("{fieldName: """ & tempL.Item(idx) & """,fieldCaption: """ & tempL.Item(idx) & """  }")
        Next

        For Each MyKey As DataColumn In DataSource.Columns
            If sbRows.Length > 0 Then
                sbRows.Append(",")
            End If
            sbRows.Append("{ fieldName: """ & MyKey.ColumnName & """, fieldCaption: """ & MyKey.ColumnName & """ }")

        Next

        ' Only rows and values are emitted; non-numeric fields all go to rows, and no columns axis
        ' is set.
        sbDataArrays.AppendLine("rows: [" & sbColumn.ToString & "],")
        sbDataArrays.AppendLine("values: [" & sbMeasures.ToString & "]")

        sbDataArrays.AppendLine("}, ")

        ' A fresh builder collects the display options, which are appended after the closed
        ' dataSource block.
        sb = New Text.StringBuilder


        sb.AppendLine("size: {")
        sb.AppendLine("                    height: ""95%"",")
        sb.AppendLine("                    width: ""95%""")
        sb.AppendLine("               },")
        sb.AppendLine("isResponsive:  true,zooming : { enableScrollbar : true},")
        ' The same chart type is set at the top level and in commonSeriesOptions, so every series
        ' draws that way.
        sb.AppendLine("                                type: ej.PivotChart.ChartTypes." & GetChartType(PivotChartType) & ",")
        sb.AppendLine("                                commonSeriesOptions:   {")
        sb.AppendLine("                                    enableAnimation: true,")
        sb.AppendLine("                                    type: ej.PivotChart.ChartTypes." & GetChartType(PivotChartType) & ", tooltip:  { visible: true }")
        sb.AppendLine("                                },")
        sb.AppendLine("                                load: ""loadTheme"",")

        sb.AppendLine("enableMultiLevelLabels: false ,")

        sb.AppendLine(" legend:")
        sb.AppendLine("{")
        ' The legend is hidden only when a wrapper exists and asks for None; without a wrapper it
        ' is visible but gets no position below.
        sb.AppendLine("   visible: " & If(BaseChart IsNot Nothing AndAlso BaseChart.LegendPosition = enumLegendPosition.None, "false", "true") & ",")

        Dim tempstr = Style.Legend.ToString
        ' Custom legend text replaces the default black 1px border, so it must supply its own
        ' border if one is wanted.
        If Trim(tempstr) <> "" Then
            sb.AppendLine(tempstr.ToString & ",")
        Else
            sb.AppendLine("   border:{color:'black', width:1},")
        End If


        ' Along each edge, left or top alignment maps to "near", centre to "center", and right or
        ' bottom to "far". For example, LeftBottom gives position "left" with alignment "far".
        Select Case If(BaseChart Is Nothing, enumLegendPosition.None, BaseChart.LegendPosition)
            Case enumLegendPosition.BottomCenter
                sb.AppendLine("   position: ""bottom"", ")
                sb.AppendLine("   alignment: ""center"",")
            Case enumLegendPosition.BottomLeft
                sb.AppendLine("   position: ""bottom"", ")
                sb.AppendLine("   alignment: ""near"",")
            Case enumLegendPosition.BottomRight
                sb.AppendLine("   position: ""bottom"", ")
                sb.AppendLine("   alignment: ""far"",")

            Case enumLegendPosition.LeftCenter
                sb.AppendLine("   position: ""left"", ")
                sb.AppendLine("   alignment: ""center"",")
            Case enumLegendPosition.LeftBottom
                sb.AppendLine("   position: ""left"", ")
                sb.AppendLine("   alignment: ""far"",")
            Case enumLegendPosition.LeftTop
                sb.AppendLine("   position: ""left"", ")
                sb.AppendLine("   alignment: ""near"",")


            Case enumLegendPosition.RightBottom
                sb.AppendLine("   position: ""right"", ")
                sb.AppendLine("   alignment: ""far"",")
            Case enumLegendPosition.RightCenter
                sb.AppendLine("   position: ""right"", ")
                sb.AppendLine("   alignment: ""center"",")
            Case enumLegendPosition.RightTop
                sb.AppendLine("   position: ""right"", ")
                sb.AppendLine("   alignment: ""near"",")


            Case enumLegendPosition.TopCenter
                sb.AppendLine("   position: ""top"", ")
                sb.AppendLine("   alignment: ""center"",")
            Case enumLegendPosition.TopLeft
                sb.AppendLine("   position: ""top"", ")
                sb.AppendLine("   alignment: ""near"",")
            Case enumLegendPosition.TopRight
                sb.AppendLine("   position: ""top"", ")
                sb.AppendLine("   alignment: ""far"",")

        End Select


        sb.AppendLine("   textOverflow:""none"",")

        sb.AppendLine("   title:")
        sb.AppendLine("       {")
        ' The default title font is written only when Style.Legend has no Font; TitleFontStr, if
        ' present, is appended after the fixed "Values" text.
        If Style.Legend.Font Is Nothing Then
            sb.AppendLine("           font:")
            sb.AppendLine("               {          size:""15px"",")
            sb.AppendLine("                           fontFamily: ""Segoe UI"",")
            sb.AppendLine("                       fontStyle: ""normal""")
            sb.AppendLine("               },")
        End If

        sb.AppendLine("           text:""Values"",")
        If Trim(Style.Legend.TitleFontStr) <> "" Then
            sb.AppendLine(Style.Legend.TitleFontStr & ",")

        End If
        sb.AppendLine("           textAlignment:""center"" ")
        sb.AppendLine("       }")
        ' The legend is the last option and carries no trailing comma, so GenScript's closing
        ' "});" can follow directly.
        sb.AppendLine("}")

        sbDataArrays.AppendLine(sb.ToString)

        Return sbDataArrays.ToString

    End Function

    ''' <summary>
    ''' Each row becomes a dictionary from column name to cell value, and the serializer turns the
    ''' list into a JSON array. For example, Region "East" with Sales 10.5 gives
    ''' {"Region":"East","Sales":10.5}. Every column is included, serial-number ones too.
    ''' </summary>
    Public Function GetJson(dt As DataTable) As String
        Dim js As JavaScriptSerializer = New JavaScriptSerializer()
        Dim rows As List(Of Dictionary(Of String, Object)) = New List(Of Dictionary(Of String, Object))()
        Dim row As Dictionary(Of String, Object)
        For Each dr As DataRow In dt.Rows
            row = New Dictionary(Of String, Object)()
            For Each col As DataColumn In dt.Columns
                row.Add(col.ColumnName, dr(col))
            Next

            rows.Add(row)
        Next

        Return js.Serialize(rows)
    End Function
End Class
