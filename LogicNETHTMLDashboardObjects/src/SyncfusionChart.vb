' Builds a Syncfusion ejChart widget for a dashboard chart and returns it as an HTML placeholder,
' a jQuery init script and a stylesheet link. Build drives everything. GenScript assembles the
' options object from the axis builders and from PrepareData, which consolidates DataSource and
' has GetDataArrays write the series, legend and feature blocks. The fields VarAxisType, LstAxes
' and Is3DEnabledChart are filled while the series are written and read afterwards, so the axis
' and data sections must be generated before the final token replacement and the axes loop.
' Results are copied back onto BaseChart when one is attached.
Imports System.Text
Imports System.Drawing
Imports Logic.NET.HTMLDashboardObjects.HTMLHelper

<Serializable()>
Public Class SyncfusionChart
    Inherits Logic.NET.HTMLDashboardObjects.dbChartBase
    Dim VarAxisType As String = "logarithmic"
    ''' <summary>
    ''' Holds one secondary vertical axis definition per extra value series. AddAxes fills it,
    ''' PrepareData clears it, and GenScript appends it only for value-series charts.
    ''' </summary>
    Dim LstAxes As New List(Of String)
    Dim TempSeriesType As New List(Of dbChart.SeriesType)
    ''' <summary>
    ''' Only GetChartType sets this, and only to True. It is set for column, pie and doughnut types.
    ''' </summary>
    Dim Is3DEnabledChart As Boolean 'Help to check if mixed chart then remove 3d functionality or if pie/doughnut enable 3D
    ''' <summary>
    ''' When it is not empty, GenScript appends it verbatim after the closing of the ejChart call.
    ''' </summary>
    Dim VarTextRendrer As New StringBuilder

    ''' <summary>
    ''' Order matters here: ErrorMessage is reset before GenScript because GenScript only writes it
    ''' on failure, and ToHTML runs after GenScript because it picks the error div or the chart div
    ''' from that message.
    ''' </summary>
    Public Overrides Sub Build()
        If BaseChart IsNot Nothing Then
            ' A chart without its own Parent inherits the one of the BaseChart it renders for.
            ' ToHTML later uses Parent to decide whether to wrap the output in a grid column.
            If Parent Is Nothing Then
                Parent = BaseChart.Parent
            End If
        End If
        ' Clearing first keeps exactly one stylesheet link per build. Without it, repeated builds
        ' would stack duplicate links.
        LstJSFiles.Clear()
        ' A PivotTheme name is trimmed and becomes a folder in the stylesheet path; otherwise the
        ' flat-azure theme folder is used.
        If Not String.IsNullOrEmpty(PivotTheme) Then
            LstJSFiles.Add("<link href=""<<DOMAIN>>/16.1.0.37/js/web/" & Trim(PivotTheme) & "/ej.web.all.min.css"" rel=""stylesheet"">")
        Else
            LstJSFiles.Add("<link href=""<<DOMAIN>>/16.1.0.37/js/web/flat-azure/ej.web.all.min.css"" rel=""stylesheet"">")
        End If
        ErrorMessage = ""
        Script = GenScript()
        If Trim(Me.ErrorMessage) = "" Then
            Me.FunctionCall = functionID & "();"
        Else
            Me.FunctionCall = ""
        End If

        Me.FunctionCall = ""
        HTML = ToHTML()
        ' Plain reference assignment, so BaseChart shares this instance's LstJSFiles list rather
        ' than a snapshot of it.
        If BaseChart IsNot Nothing Then
            BaseChart.HTML = HTML
            BaseChart.Script = Script
            BaseChart.FunctionCall = FunctionCall
            BaseChart.LstJSFiles = LstJSFiles
        End If
    End Sub
    ''' <summary>
    ''' Emits a single div whose id the script targets. When ErrorMessage is set, the div gets the
    ''' suffix "_error" and holds the message text instead, so the ejChart call finds no element
    ''' with the plain id.
    ''' </summary>
    Private Function ToHTML() As String
        Dim SB As New StringBuilder

        If Trim(Me.ErrorMessage) <> "" Then
            SB.AppendLine("<div id=""" & ID & "_error"" class=""" & ChartHeightStyle & """ style=""padding:  0px; position: relative;"">")
            SB.AppendLine(Me.ErrorMessage)
            SB.AppendLine("</div>")
        Else
            SB.AppendLine("<div id=""" & ID & """ class=""" & ChartHeightStyle & """ style=""padding: 0px; position: relative;"">")
            SB.AppendLine("</div>")
        End If

        Dim ChartHTML As String = SB.ToString
        ' Stand-alone charts with no Parent are wrapped in a responsive column div; charts placed
        ' inside a parent are returned bare.
        If Parent Is Nothing Then
            ChartHTML = "<div class=""col-md-3 col-sm-6"">" & vbCrLf & SB.ToString & "</div>"
        End If

        Return ChartHTML
    End Function
    ''' <summary>
    ''' Builds "$('#id').ejChart({ ... });" as text. It returns an empty string with ErrorMessage
    ''' "Not Data Available" when DataSource is missing, has zero rows, or any step throws.
    ''' </summary>
    Private Function GenScript() As String
        Try
            If (DataSource Is Nothing OrElse DataSource.Rows.Count = 0) Then
                ErrorMessage = "Not Data Available"
                Return ""
            End If
            Dim ScriptSB As New StringBuilder
            ScriptSB.AppendLine("$(""#" & ID & """).ejChart(")
            ScriptSB.AppendLine("{")
            ' Style.Background.ToString is inserted raw, so it must already be a complete "key:
            ' value" fragment. Only when it is blank does the dashboard page's ChartBackground
            ' apply.
            If Trim(Style.Background.ToString) <> "" Then
                ScriptSB.AppendLine(Style.Background.ToString & ", ")
            Else

                If BaseChart.DashboardPage IsNot Nothing AndAlso Trim(BaseChart.DashboardPage.ChartBackground) <> "" Then
                    ScriptSB.AppendLine("background: """ & BaseChart.DashboardPage.ChartBackground & """, ")
                End If
            End If
            If Trim(Style.Border.ToString) <> "" Then
                ScriptSB.AppendLine(Style.Border.ToString & ", ")
            End If
            ' PrimaryXAxis and PrimaryYAxis end with trailing commas, so the sections chain into
            ' one object literal. PrepareData must run before the LstAxes loop below, because it
            ' clears and refills that list.
            ScriptSB.AppendLine(PrimaryXAxis)
            ScriptSB.AppendLine(PrimaryYAxis())
            ScriptSB.AppendLine(PrepareData)
            If BaseChart.IsValueSeries Then
                ' Each entry is prefixed with a comma because the preceding data section ends
                ' without one.
                For Each Axe In LstAxes 'helps to draw axises according to the number of series
                    ScriptSB.AppendLine("," & Axe)
                Next
            End If

            ScriptSB.AppendLine("});")

            If VarTextRendrer.Length > 0 Then
                ScriptSB.AppendLine(VarTextRendrer.ToString)
            End If
            Dim RTN As String = ScriptSB.ToString
            ' Negative rotations are clamped and stored back into the property, for example -45
            ' becomes 0.
            If LabelRotation < 0 Then LabelRotation = 0

            ' The token replacements run on the finished text, so they also reach any placeholders
            ' inside style fragments. '@@AxisType' gets the VarAxisType value decided during
            ' PrepareData.
            RTN = Replace(RTN, "@@LABELROTATION@@", LabelRotation, , , CompareMethod.Text)
            RTN = Replace(RTN, "@@AxisType", VarAxisType, , , CompareMethod.Text)

            Return RTN
        Catch ex As Exception
            ErrorMessage = "Not Data Available"
        End Try
        Return ""

    End Function
    ''' <summary>
    ''' Gridline colors default to white when the style leaves them blank. Visibility comes from the
    ''' ShowMajor/ShowMinor flags.
    ''' </summary>
    Private Function PrimaryXAxis() As String
        Dim Sb As New StringBuilder
        Sb.AppendLine("primaryXAxis:")
        Sb.AppendLine("{")

        ' The comparison ignores case, so "None", "none" and an empty value all omit
        ' labelIntersectAction.
        If LabelIntersectAction <> "" AndAlso LabelIntersectAction.ToLower <> "none" Then
            Sb.AppendLine("labelIntersectAction: '" & LabelIntersectAction & "',")
        End If

        Sb.AppendLine("majorGridLines: {")
        If Style.xAxis.MajorGridLineColor <> "" Then
            Sb.AppendLine("                    color: '" & Style.xAxis.MajorGridLineColor & "',")
        Else
            Sb.AppendLine("                    color: 'white',")
        End If
        Sb.AppendLine("visible: " & If(ShowMajorGridLinesXAxis, "true", "false") & ",")
        Sb.AppendLine("                    width: 1")
        Sb.AppendLine("                },")
        Sb.AppendLine("minorGridLines : {")
        If Style.xAxis.MinorGridLineColor <> "" Then
            Sb.AppendLine("                    color: '" & Style.xAxis.MinorGridLineColor & "',")
        Else
            Sb.AppendLine("                    color: 'white',")
        End If
        Sb.AppendLine("visible: " & If(ShowMinorGridLinesXAxis, "true", "false") & ",")
        Sb.AppendLine("                    width: 1")
        Sb.AppendLine("                },")
        ' Style.xAxis.ToString is expected to be ready-made option text and is appended with only
        ' a trailing comma added.
        Dim XAxisStyle As String = Style.xAxis.ToString
        If Trim(XAxisStyle) <> "" Then
            Sb.AppendLine(XAxisStyle & ",")
        End If

        Sb.AppendLine("    title: { ")
        If Style.xAxis.TitleFontStr <> "" Then
            Sb.AppendLine(Style.xAxis.TitleFontStr() & ",")
        End If
        ' The axis title is first made readable (brackets dropped, underscores and hyphens turned
        ' into spaces, proper case) and then escaped for the JavaScript string literal.
        Sb.AppendLine("    text: """ & EncodeJsString(GetFormatedDisplayText(BaseChart.xAxisTitle)) & """ ")
        Sb.AppendLine("    }")

        Sb.AppendLine("    },")
        Return Sb.ToString
    End Function
    ''' <summary>
    ''' Same layout as PrimaryXAxis, plus a valueType placeholder resolved in GenScript and
    ''' rangePadding "none".
    ''' </summary>
    Private Function PrimaryYAxis() As String
        Dim Sb As New StringBuilder
        Sb.AppendLine("primaryYAxis:")
        Sb.AppendLine("{")
        Sb.AppendLine("valueType: '@@AxisType',")
        Sb.AppendLine("majorGridLines: {")
        If Style.yAxis.MajorGridLineColor <> "" Then
            Sb.AppendLine("                    color: '" & Style.yAxis.MajorGridLineColor & "',")
        Else
            Sb.AppendLine("                    color: 'white',")
        End If
        Sb.AppendLine("visible: " & If(ShowMajorGridLinesYAxis, "true", "false") & ",")
        Sb.AppendLine("                    width: 1")
        Sb.AppendLine("                },")
        Sb.AppendLine("minorGridLines : {")
        If Style.yAxis.MinorGridLineColor <> "" Then
            Sb.AppendLine("                    color: '" & Style.yAxis.MinorGridLineColor & "',")
        Else
            Sb.AppendLine("                    color: 'white',")
        End If
        Sb.AppendLine("visible: " & If(ShowMinorGridLinesYAxis, "true", "false") & ",")
        Sb.AppendLine("                    width: 1")
        Sb.AppendLine("                },")

        Sb.AppendLine("rangePadding: ""none"",")

        Dim YAxisStyle As String = Style.yAxis.ToString
        If Trim(YAxisStyle) <> "" Then
            Sb.AppendLine(YAxisStyle & ",")
        End If
        Sb.AppendLine("    title: { ")
        If Style.yAxis.TitleFontStr <> "" Then
            Sb.AppendLine(Style.yAxis.TitleFontStr() & ",")
        End If
        Sb.AppendLine("    text: """ & EncodeJsString(GetFormatedDisplayText(BaseChart.yAxisTitle)) & """ ")
        Sb.AppendLine("    }")
        ' The page-wide ChartAxisStyle comes after the title and is introduced by its own leading
        ' comma because the title block has no trailing one.
        If DashboardPage IsNot Nothing AndAlso Trim(DashboardPage.ChartAxisStyle) <> "" Then
            Sb.AppendLine("," & DashboardPage.ChartAxisStyle)
        End If
        Sb.AppendLine("    },")
        Return Sb.ToString
    End Function
    ''' <summary>
    ''' Every definition is a right-hand (opposed) vertical axis named by Name, with its gridlines
    ''' and axis line hidden. Series link to it through yAxisName.
    ''' </summary>
    Private Sub AddAxes(Name As String, Title As String)
        'Function helps to create Axis for series as Syncfusion Charts do not define Y axis elements inside series
        Dim Sb As New StringBuilder
        Sb.AppendLine("axes:")
        Sb.AppendLine("[")
        Sb.AppendLine("    {")
        Sb.AppendLine("        majorGridLines:")
        Sb.AppendLine("        {")
        Sb.AppendLine("            visible: false")
        Sb.AppendLine("        },")
        Sb.AppendLine("        orientation: 'Vertical',")
        Sb.AppendLine("        opposedPosition: true,")
        Sb.AppendLine("        axisLine: { visible: false },")

        Sb.AppendLine("        rangePadding: 'normal',")
        Sb.AppendLine("        name: '" & Name & "',")
        Sb.AppendLine("        labelFormat: '{value}',")
        Dim YAxisStyle As String = Style.yAxis.ToString
        If Trim(YAxisStyle) <> "" Then
            Sb.AppendLine(YAxisStyle & ",")
        End If
        Sb.AppendLine("        title: { text: """ & EncodeJsString(GetFormatedDisplayText(Title)) & """ }")
        Sb.AppendLine("    }")
        Sb.AppendLine("]")
        LstAxes.Add(Sb.ToString)
    End Sub
    ''' <summary>
    ''' A blank _ID gets a unique value such as "c_" followed by 32 hex digits; the "N" format has
    ''' no hyphens, so the value works as an HTML id and a jQuery selector.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        If Trim(_ID) = "" Then _ID = "c_" & System.Guid.NewGuid.ToString("N")
    End Sub

    ''' <summary>
    ''' Calls GetChartType on the chart's own type to set Is3DEnabledChart. Consolidate then fills
    ''' Consolidator.Points and SeriesTypes, which GetDataArrays reads. Clearing LstAxes here stops
    ''' axes from an earlier build from carrying over.
    ''' </summary>
    Private Function PrepareData() As String
        Dim ChartType As String = GetChartType(BaseChart.ChartType)
        Consolidator.Consolidate(DataSource)
        LstAxes.Clear()
        Dim DataArrays As String = GetDataArrays()
        Return DataArrays
    End Function

    ''' <summary>
    ''' Produces the series array and everything after it in the options object. Each series key
    ''' becomes one object with its points, name, type, animation, tooltip and, by type, pie labels,
    ''' line markers or a secondary axis. Then come the palette, zooming, crosshair, 3D settings,
    ''' the title and the legend. SerCount is 1-based and matches each series to the entry at
    ''' SerCount - 1 in Consolidator.SeriesTypes.
    ''' </summary>
    Private Function GetDataArrays() As String
        Dim SB As New StringBuilder
        Dim SBSeries As New StringBuilder
        Dim singelSeries As New StringBuilder
        Dim seriesConfig As New StringBuilder
        Dim CC As New ColorGenerator
        Dim CatPoints As New StringBuilder
        Dim SerCount As Integer = 1 'Series counter for count series
        Dim SeriesType As dbChart.SeriesType
        Dim AllPoints As New Dictionary(Of String, String)
        For Each SeriesKey As String In Consolidator.Points.Series.Keys
            CatPoints = New StringBuilder
            Dim SinglePoint As New StringBuilder
            singelSeries = New StringBuilder

            ' Points are joined with commas into a JavaScript array of {x, y} objects in the order
            ' the consolidator yields them.
            For Each DataPoint As KeyValuePair(Of String, Double) In Consolidator.Points.Series(SeriesKey)
                If SinglePoint.Length > 0 Then
                    SinglePoint.Append(",")
                End If

                ' A single negative value is enough to switch the Y axis from logarithmic to
                ' double, for example -3.2 in any series.
                If Val(DataPoint.Value) < 0R Then VarAxisType = "double"
                ' Y is rounded to two decimals and formatted with the invariant culture so the
                ' decimal separator is always a dot. For example 1234.5678 becomes 1234.57 and
                ' never "1234,57".
                SinglePoint.AppendLine("{x: """ & EncodeJsString(DataPoint.Key) & """, y:" & Math.Round(DataPoint.Value, 2).ToString(System.Globalization.CultureInfo.InvariantCulture) & "}")

                If Len(DataPoint.Key) > 8 Then
                End If
                If Not AllPoints.ContainsKey(DataPoint.Key) Then AllPoints.Add(DataPoint.Key, DataPoint.Key)
            Next
            CatPoints.Append(SinglePoint.ToString)
            singelSeries.AppendLine(" points: [" & SinglePoint.ToString & "], ")
            ' "Value" stays as the tooltip label when the consolidator has no info for this key;
            ' in that case no name option is written at all.
            Dim SerieName As String = "Value"
            If Consolidator.Points.SeriesInfo.ContainsKey(SeriesKey) Then
                SerieName = Consolidator.Points.SeriesInfo(SeriesKey).Text
                singelSeries.AppendLine("name: '" & EncodeJsString(GetFormatedDisplayText(Consolidator.Points.SeriesInfo(SeriesKey).Text)) & "', ")
            End If

            ' When there are fewer explicit series types than series, the chart's own type
            ' applies. For example, with 2 entries in SeriesTypes, the third series (SerCount 3)
            ' falls back to BaseChart.ChartType.
            If Consolidator.SeriesTypes.Count < SerCount Then
                SeriesType = BaseChart.ChartType
                singelSeries.AppendLine("type: '" & GetChartType(BaseChart.ChartType) & "',  ")
            Else
                SeriesType = Consolidator.SeriesTypes(SerCount - 1)
                singelSeries.AppendLine("type: '" & GetChartType(Consolidator.SeriesTypes(SerCount - 1)) & "',  ")
            End If
            singelSeries.AppendLine("enableAnimation: true,")
            singelSeries.AppendLine("animation:{enable:true},")
            singelSeries.AppendLine("explode:true,")
            ' Data labels with bezier connectors are added only when ShowPieLabels is set and this
            ' series resolved to a pie, semi-pie or doughnut type.
            If ShowPieLabels AndAlso (SeriesType = dbChart.SeriesType.Pie OrElse SeriesType = dbChart.SeriesType.SemiPie OrElse SeriesType = dbChart.SeriesType.doughnut) Then
                singelSeries.AppendLine("marker:")
                singelSeries.AppendLine("{")
                singelSeries.AppendLine("      dataLabel:")
                singelSeries.AppendLine("          {")
                singelSeries.AppendLine("              visible:true,")
                singelSeries.AppendLine("              shape: 'rectangle',")
                singelSeries.AppendLine("              connectorLine: { type: 'bezier',color: 'black' },")
                singelSeries.AppendLine("              font: {size:'14px'}")
                singelSeries.AppendLine("           }")
                singelSeries.AppendLine("},")
                singelSeries.AppendLine("labelPosition:'outsideExtended',")
                singelSeries.AppendLine("smartLabelEnabled:true,")
            End If
            singelSeries.AppendLine("highlightSettings: {")
            singelSeries.AppendLine("enable: true,")
            singelSeries.AppendLine("         },")
            ' The first value series uses the primary Y axis. Each later one gets its own opposed
            ' axis titled after the series and is bound to it by name.
            If BaseChart.IsValueSeries AndAlso SerCount > 1 Then
                If Consolidator.Points.SeriesInfo.ContainsKey(SeriesKey) Then
                    AddAxes("yAxis", Consolidator.Points.SeriesInfo(SeriesKey).Text)
                    singelSeries.AppendLine("name: '" & EncodeJsString(GetFormatedDisplayText(Consolidator.Points.SeriesInfo(SeriesKey).Text)) & "', ")
                Else
                    AddAxes("yAxis", "Value")
                End If

                singelSeries.AppendLine("yAxisName: 'yAxis', ")
            End If
            singelSeries.AppendLine("tooltip: ")
            singelSeries.AppendLine("          {")
            singelSeries.AppendLine("                  visible: true,")
            singelSeries.AppendLine("                  format: ""#point.x# <br/> " & EncodeJsString(System.Net.WebUtility.HtmlEncode(SerieName)) & " : #point.y# <br/>""")
            singelSeries.AppendLine("          }")
            ' Circle markers of 8 by 8 are added only when the series has an explicit Line or
            ' spline entry, not when its type came from the chart-level fallback. The block opens
            ' with a comma because the tooltip block has no trailing one.
            If Not Consolidator.SeriesTypes.Count < SerCount Then
                If Consolidator.SeriesTypes(SerCount - 1) = dbChart.SeriesType.Line OrElse Consolidator.SeriesTypes(SerCount - 1) = dbChart.SeriesType.spline Then
                    singelSeries.AppendLine(",marker:")
                    singelSeries.AppendLine("                    {")
                    singelSeries.AppendLine("                        shape: 'circle',")
                    singelSeries.AppendLine("                        size:")
                    singelSeries.AppendLine("                        {")
                    singelSeries.AppendLine("                          height: 8, width: 8")
                    singelSeries.AppendLine("                        },")
                    singelSeries.AppendLine("                        visible: true")
                    singelSeries.AppendLine("                    },")
                End If
            End If

            ' Series objects are comma-separated by hand so that the array has no leading or
            ' trailing comma.
            If SBSeries.Length > 0 Then
                SBSeries.Append(",")
            End If
            SBSeries.AppendLine("{")
            SBSeries.AppendLine(singelSeries.ToString)
            SBSeries.AppendLine("}")
            SerCount += 1
        Next
        seriesConfig.AppendLine("series:")
        seriesConfig.AppendLine("[")
        seriesConfig.AppendLine(SBSeries.ToString())
        seriesConfig.AppendLine("],")
        seriesConfig.AppendLine("             load: ""loadTheme"",")
        seriesConfig.AppendLine("             isResponsive: true,")
        ' GetPallete returns a fragment that already ends with a comma.
        seriesConfig.AppendLine(GetPallete())

        ' Zoom applies only to the X direction, with a scrollbar and deferred redraw, and
        ' mouse-wheel zoom is off.
        If BaseChart.EnableZooming Then
            seriesConfig.AppendLine("             zooming:")
            seriesConfig.AppendLine("             {")
            seriesConfig.AppendLine("               enable: true,")
            seriesConfig.AppendLine("               type: 'x',")
            seriesConfig.AppendLine("               enableMouseWheel: false,")
            seriesConfig.AppendLine("               enableScrollbar: true,")
            seriesConfig.AppendLine("               enableDeferredZoom:true,")
            seriesConfig.AppendLine("              },")
        End If
        If BaseChart.EnableCrossHair Then
            seriesConfig.AppendLine("crosshair:{")
            seriesConfig.AppendLine("           visible: true")
            seriesConfig.AppendLine("          },")
        Else
            seriesConfig.AppendLine("crosshair:{visible : false },")
        End If

        ' 3D needs both the chart's Enable3D flag and at least one column, pie or doughnut type
        ' seen by GetChartType during this build or an earlier one.
        If BaseChart.Enable3D AndAlso Is3DEnabledChart Then
            seriesConfig.AppendLine("            enable3D : true,")
            seriesConfig.AppendLine("            enableRotation : true,")
            seriesConfig.AppendLine("            sideBysideSeriesPlacement : false,")
            seriesConfig.AppendLine("            perspectiveAngle : 90,")
            seriesConfig.AppendLine("            rotation : 30,")
        End If

        ' A title is emitted only when the dashboard page sets DoNotPlotContainer. In every other
        ' case the chart carries no title of its own.
        If Trim(BaseChart.ChartTitle) <> "" Then
            If BaseChart.DashboardPage IsNot Nothing AndAlso BaseChart.DashboardPage.DoNotPlotContainer Then
                Dim TitleStyle As String = Style.Title.ToString
                seriesConfig.AppendLine("title: {")
                If Trim(TitleStyle) <> "" Then
                    seriesConfig.AppendLine(TitleStyle & ",")
                End If

                seriesConfig.AppendLine("text: '" & EncodeJsString(BaseChart.ChartTitle) & "' ")
                seriesConfig.AppendLine("},")
            Else

            End If

        End If
        ' For category charts, the legend is hidden only for LegendPosition None, which matches no
        ' Case below and so also emits no position. Each position name maps to a side plus an
        ' alignment, where near is left/top, center is the middle and far is right/bottom. For
        ' example, LeftBottom gives position "left" and alignment "far".
        If Not BaseChart.IsValueSeries Then
            seriesConfig.AppendLine(" legend:")
            seriesConfig.AppendLine("{")
            seriesConfig.AppendLine("   visible: " & If(BaseChart.LegendPosition = dbChartBase.enumLegendPosition.None, "false", "true") & ",")
            Dim StyleLegend As String = Style.Legend.ToString
            If Trim(StyleLegend) <> "" Then
                seriesConfig.AppendLine(StyleLegend.ToString & ",")
            Else
                seriesConfig.AppendLine("   border:{color:'black', width:1},")
            End If
            Select Case BaseChart.LegendPosition
                Case dbChartBase.enumLegendPosition.BottomCenter
                    seriesConfig.AppendLine("   position: ""bottom"", ")
                    seriesConfig.AppendLine("   alignment: ""center"",")
                Case dbChartBase.enumLegendPosition.BottomLeft
                    seriesConfig.AppendLine("   position: ""bottom"", ")
                    seriesConfig.AppendLine("   alignment: ""near"",")
                Case dbChartBase.enumLegendPosition.BottomRight
                    seriesConfig.AppendLine("   position: ""bottom"", ")
                    seriesConfig.AppendLine("   alignment: ""far"",")
                Case dbChartBase.enumLegendPosition.LeftCenter
                    seriesConfig.AppendLine("   position: ""left"", ")
                    seriesConfig.AppendLine("   alignment: ""center"",")
                Case dbChartBase.enumLegendPosition.LeftBottom
                    seriesConfig.AppendLine("   position: ""left"", ")
                    seriesConfig.AppendLine("   alignment: ""far"",")
                Case dbChartBase.enumLegendPosition.LeftTop
                    seriesConfig.AppendLine("   position: ""left"", ")
                    seriesConfig.AppendLine("   alignment: ""near"",")
                Case dbChartBase.enumLegendPosition.RightBottom
                    seriesConfig.AppendLine("   position: ""right"", ")
                    seriesConfig.AppendLine("   alignment: ""far"",")
                Case dbChartBase.enumLegendPosition.RightCenter
                    seriesConfig.AppendLine("   position: ""right"", ")
                    seriesConfig.AppendLine("   alignment: ""center"",")
                Case dbChartBase.enumLegendPosition.RightTop
                    seriesConfig.AppendLine("   position: ""right"", ")
                    seriesConfig.AppendLine("   alignment: ""near"",")
                Case dbChartBase.enumLegendPosition.TopCenter
                    seriesConfig.AppendLine("   position: ""top"", ")
                    seriesConfig.AppendLine("   alignment: ""center"",")
                Case dbChartBase.enumLegendPosition.TopLeft
                    seriesConfig.AppendLine("   position: ""top"", ")
                    seriesConfig.AppendLine("   alignment: ""near"",")
                Case dbChartBase.enumLegendPosition.TopRight
                    seriesConfig.AppendLine("   position: ""top"", ")
                    seriesConfig.AppendLine("   alignment: ""far"",")
            End Select
            seriesConfig.AppendLine("   textOverflow:""none"",")
            seriesConfig.AppendLine("   title:")
            seriesConfig.AppendLine("       {")
            ' A default 15px font is written only when the legend style defines no font, so that a
            ' configured font is not overridden.
            If Style.Legend.Font Is Nothing Then
                seriesConfig.AppendLine("           font:")
                seriesConfig.AppendLine("               {          size:""15px"",")
                seriesConfig.AppendLine("                           fontFamily: ""Segoe UI"",")
                seriesConfig.AppendLine("                       fontStyle: ""normal""")
                seriesConfig.AppendLine("               },")
            End If

            seriesConfig.AppendLine("           text:""Values"",")
            If Trim(Style.Legend.TitleFontStr()) <> "" Then
                seriesConfig.AppendLine(Style.Legend.TitleFontStr() & ",")
            End If
            seriesConfig.AppendLine("           textAlignment:""center"" ")
            seriesConfig.AppendLine("       }")
            seriesConfig.AppendLine("}")
        Else
            ' The legend for value-series charts is always visible, whatever LegendPosition says.
            ' shape 'seriesType' draws each legend icon in its series' own form.
            seriesConfig.AppendLine(" legend:")
            seriesConfig.AppendLine("{")
            seriesConfig.AppendLine("   visible: true,")


            Select Case BaseChart.LegendPosition
                Case dbChartBase.enumLegendPosition.BottomCenter
                    seriesConfig.AppendLine("   position: ""bottom"", ")
                    seriesConfig.AppendLine("   alignment: ""center"",")
                Case dbChartBase.enumLegendPosition.BottomLeft
                    seriesConfig.AppendLine("   position: ""bottom"", ")
                    seriesConfig.AppendLine("   alignment: ""near"",")
                Case dbChartBase.enumLegendPosition.BottomRight
                    seriesConfig.AppendLine("   position: ""bottom"", ")
                    seriesConfig.AppendLine("   alignment: ""far"",")
                Case dbChartBase.enumLegendPosition.LeftCenter
                    seriesConfig.AppendLine("   position: ""left"", ")
                    seriesConfig.AppendLine("   alignment: ""center"",")
                Case dbChartBase.enumLegendPosition.LeftBottom
                    seriesConfig.AppendLine("   position: ""left"", ")
                    seriesConfig.AppendLine("   alignment: ""far"",")
                Case dbChartBase.enumLegendPosition.LeftTop
                    seriesConfig.AppendLine("   position: ""left"", ")
                    seriesConfig.AppendLine("   alignment: ""near"",")
                Case dbChartBase.enumLegendPosition.RightBottom
                    seriesConfig.AppendLine("   position: ""right"", ")
                    seriesConfig.AppendLine("   alignment: ""far"",")
                Case dbChartBase.enumLegendPosition.RightCenter
                    seriesConfig.AppendLine("   position: ""right"", ")
                    seriesConfig.AppendLine("   alignment: ""center"",")
                Case dbChartBase.enumLegendPosition.RightTop
                    seriesConfig.AppendLine("   position: ""right"", ")
                    seriesConfig.AppendLine("   alignment: ""near"",")
                Case dbChartBase.enumLegendPosition.TopCenter
                    seriesConfig.AppendLine("   position: ""top"", ")
                    seriesConfig.AppendLine("   alignment: ""center"",")
                Case dbChartBase.enumLegendPosition.TopLeft
                    seriesConfig.AppendLine("   position: ""top"", ")
                    seriesConfig.AppendLine("   alignment: ""near"",")
                Case dbChartBase.enumLegendPosition.TopRight
                    seriesConfig.AppendLine("   position: ""top"", ")
                    seriesConfig.AppendLine("   alignment: ""far"",")
            End Select
            seriesConfig.AppendLine("   textOverflow:""none"",")
            Dim StyleLegend As String = Style.Legend.ToString
            If Trim(StyleLegend) <> "" Then
                seriesConfig.AppendLine(StyleLegend.ToString & ",")
            Else
                seriesConfig.AppendLine("   border:{color:'black', width:1},")
            End If
            seriesConfig.AppendLine("   shape: 'seriesType' ")
            seriesConfig.AppendLine("}")
        End If
        If BaseChart.ChartType <> dbChartBase.dbChartType.Pie AndAlso BaseChart.ChartType <> dbChartBase.dbChartType.doughnut AndAlso BaseChart.ChartType <> dbChartBase.dbChartType.funnel AndAlso BaseChart.ChartType <> dbChartBase.dbChartType.pyramid AndAlso BaseChart.ChartType <> dbChartBase.dbChartType.bar AndAlso BaseChart.ChartType <> dbChartBase.dbChartType.stackingBar AndAlso BaseChart.ChartType <> dbChartBase.dbChartType.SemiPie Then
            If AllPoints.Count > 10 Then
            End If
        End If
        Return seriesConfig.ToString()
    End Function

    ''' <summary>
    ''' Turns a raw field name into a label: underscores and hyphens become spaces, the characters [
    ''' ] &lt; &gt; ( ) are removed, and the result is proper-cased. For example "order_total-[usd]"
    ''' becomes "Order Total Usd".
    ''' </summary>
    Private Function GetFormatedDisplayText(Value As String) As String
        Value = Replace(Value, "_", " ", , , CompareMethod.Text)
        Value = Replace(Value, "-", " ", , , CompareMethod.Text)
        Value = Replace(Value, "[", "", , , CompareMethod.Text)
        Value = Replace(Value, "]", "", , , CompareMethod.Text)
        Value = Replace(Value, "<", "", , , CompareMethod.Text)
        Value = Replace(Value, ">", "", , , CompareMethod.Text)
        Value = Replace(Value, "(", "", , , CompareMethod.Text)
        Value = Replace(Value, ")", "", , , CompareMethod.Text)
        Return StrConv(Value, VbStrConv.ProperCase)
    End Function

    Private Shared Function EncodeJsString(Value As String) As String
        If Value Is Nothing Then Return ""
        Dim Sb As New StringBuilder(Value.Length)
        For Each C As Char In Value
            Dim Code As Integer = AscW(C)
            If Code < 32 OrElse C = "\"c OrElse C = """"c OrElse C = "'"c OrElse C = "<"c OrElse C = ">"c OrElse C = "&"c OrElse Code = &H2028 OrElse Code = &H2029 Then
                Sb.Append("\u").Append(Code.ToString("x4"))
            Else
                Sb.Append(C)
            End If
        Next
        Return Sb.ToString
    End Function

    ''' <summary>
    ''' Priority is an explicit style palette, then a named chart theme, then a fixed fifteen-color
    ''' palette. ColorPallet is inserted raw, so it must already be a comma-separated list of quoted
    ''' colors.
    ''' </summary>
    Private Function GetPallete() As String
        If Trim(Style.ColorPallet) <> "" Then
            Return " palette: [ " & Style.ColorPallet & "], "
        ElseIf Trim(If(BaseChart.ChartTheme, "")) <> "" Then
            Return " theme : '" & BaseChart.ChartTheme & "' ,"
        Else
            Return " palette: [ ""#093"",""#f90"",""#e94648"",""#69d2e7"",""#6a4a82"",""#f6b63f"",""#e27f2e"",""#c5c249"",""#cc99ff"",""#005276"",""#6699ff"",""#c39"",""#f06"",""#8bc652"",""#6fabb0""], "
        End If
    End Function

    ''' <summary>
    ''' Maps the series enum to ejChart's type string. Column, Pie and doughnut also set
    ''' Is3DEnabledChart. SemiPie renders as a plain "pie", and any value not listed falls back to
    ''' "column".
    ''' </summary>
    Private Function GetChartType(SeriesType As dbChart.SeriesType) As String
        Select Case SeriesType
            Case dbChart.SeriesType.bar
                Return "bar"
            Case dbChart.SeriesType.Column
                Is3DEnabledChart = True
                Return "Column"
            Case dbChart.SeriesType.Line
                Return "Line"
            Case dbChart.SeriesType.Area
                Return "Area"
            Case dbChart.SeriesType.Pie
                Is3DEnabledChart = True
                Return "Pie"
            Case dbChart.SeriesType.doughnut
                Is3DEnabledChart = True
                Return "doughnut"
            Case dbChart.SeriesType.SemiPie
                Return "pie"
            Case dbChart.SeriesType.pyramid
                Return "pyramid"
            Case dbChart.SeriesType.funnel
                Return "funnel"
            Case dbChart.SeriesType.bubble
                Return "bubble"
            Case dbChart.SeriesType.scatter
                Return "scatter"
            Case dbChart.SeriesType.stackingColumn
                Return "stackingColumn"
            Case dbChart.SeriesType.stackingBar
                Return "stackingBar"
            Case dbChart.SeriesType.stepline
                Return "stepline"
            Case dbChart.SeriesType.spline
                Return "spline"
            Case dbChart.SeriesType.stepArea
                Return "stepArea"
            Case dbChart.SeriesType.splineArea
                Return "splineArea"
            Case dbChart.SeriesType.stackingArea
                Return "stackingArea"
            Case dbChart.SeriesType.stackingArea100
                Return "stackingArea100"
            Case dbChart.SeriesType.stackingSplineArea
                Return "stackingSplineArea"
            Case dbChart.SeriesType.stackingSplineArea100
                Return "stackingSplineArea100"
            Case dbChart.SeriesType.hiloopenclose
                Return "hiloopenclose"
            Case dbChart.SeriesType.candle
                Return "candle"
            Case dbChart.SeriesType.polar
                Return "polar"
            Case Else
                Return "column"
        End Select
    End Function
End Class
