' Turns a DataTable into an HTML container and a jQuery script that builds an ejPivotChart in that
' container when the page loads. Build drives the whole process. GenScript consolidates the data,
' serializes it to JSON and joins option fragments from the axis, palette and data-section helpers
' into one object literal. ToHTML then renders either an empty container div or an error div, and
' the results are copied onto BaseChart. ErrorMessage is set by GenScript and read by Build and
' ToHTML, so the script must be built first. VarDateFound is set by GetJson and read later by
' GetColumnFormat, so serialization must come before the data arrays are built.
Imports System.Text
<Serializable()> Public Class SyncfusionPivotChart
    Inherits dbChartBase


    Dim TempSeriesType As New List(Of dbChart.SeriesType)
    ''' <summary>
    ''' Holds the "var pivotData= ..." statement. It is written at the top of the ready handler so
    ''' that the "data: pivotData" reference in the dataSource section resolves.
    ''' </summary>
    Dim VarDataSourceStr As String

    ''' <summary>
    ''' Set to True by GetJson as soon as one date cell parses. Nothing in this class sets it back
    ''' to False, so once an instance has seen a date it keeps emitting date formats.
    ''' </summary>
    Dim VarDateFound As Boolean
    ''' <summary>
    ''' Produces Script, FunctionCall and HTML for this chart and copies them to BaseChart when one
    ''' is attached. The chart inherits BaseChart's Parent when it has none of its own, and that
    ''' choice later decides whether ToHTML adds a grid wrapper.
    ''' </summary>
    Public Overrides Sub Build()
        If BaseChart IsNot Nothing Then
            If Parent Is Nothing Then Parent = BaseChart.Parent
        End If

        LstJSFiles.Clear()
        LstJSFiles.Clear()
        If BaseChart IsNot Nothing AndAlso Trim(BaseChart.ChartTheme) <> "" Then

        End If

        ' Cleared before GenScript so that an error from an earlier build does not stop the chart
        ' from rendering now.
        ErrorMessage = ""
        Script = GenScript()

        If Trim(ErrorMessage) = "" Then
            FunctionCall = functionID + "();"
        Else
            FunctionCall = ""
        End If
        FunctionCall = ""
        ' Must run after GenScript, because ToHTML chooses between the error div and the chart
        ' container by reading ErrorMessage.
        HTML = ToHTML()

        ' The wrapping chart renders from its own HTML, Script, FunctionCall and LstJSFiles, so
        ' this chart's output is pushed up to it.
        If BaseChart IsNot Nothing Then
            BaseChart.HTML = HTML
            BaseChart.Script = Script
            BaseChart.FunctionCall = FunctionCall
            BaseChart.LstJSFiles = LstJSFiles
        End If

    End Sub

    ''' <summary>
    ''' The chart div stays empty; the script fills it by matching the element id. On error, a div
    ''' with the id plus "_error" shows the message instead, so the script's selector finds nothing
    ''' there.
    ''' </summary>
    Private Function ToHTML() As String
        Dim ChartHeightStyle As String = Me.ChartHeightStyle
        Dim SB As New StringBuilder
        If Trim(ErrorMessage) <> "" Then
            SB.AppendLine("<div id=""" & ID & "_error"" class=""" & ChartHeightStyle & """ style=""padding:  0px; position: relative;"">")
            SB.AppendLine(ErrorMessage)
            SB.AppendLine("</div>")
        Else
            Dim BackGStr As String = ""
            If Style.Background.BackgroundColor IsNot Nothing Then
                ' FromHtml accepts hex or named colors. For example, "#336699" with Opacity "0.5"
                ' gives "background:rgba(51,102,153, 0.5)". Opacity defaults to "1" when it is
                ' blank.
                Dim col As System.Drawing.Color = System.Drawing.ColorTranslator.FromHtml(Style.Background.BackgroundColor)
                Dim Opacity As String = "1"
                If Style.Background.Opacity IsNot Nothing AndAlso (Trim(Style.Background.Opacity) <> "") Then
                    Opacity = Style.Background.Opacity
                End If
                BackGStr = "background:rgba(" & col.R & "," & col.G & "," & col.B & ", " & Opacity & ")"
            Else
                ' The background is chosen in this order: the style's own color, then the
                ' page-wide chart background, then opaque white.
                If BaseChart.DashboardPage IsNot Nothing AndAlso Trim(BaseChart.DashboardPage.ChartBackground) <> "" Then
                    BackGStr = "background:" & BaseChart.DashboardPage.ChartBackground
                Else
                    BackGStr = "background:white;opacity:1"
                End If
            End If

            SB.AppendLine("<div id=""" & ID & """ class=""" & ChartHeightStyle & """ style=""border:none!important;padding: 0px; position: relative;" & BackGStr & """>")


            SB.AppendLine("</div>")
        End If
        Dim tRes As String = SB.ToString
        ' A chart with no parent stands alone, so it is wrapped in a grid column div. A parented
        ' chart returns only its own div.
        If Parent Is Nothing Then
            tRes = "<div class=""col-md-3 col-sm-6"">" & vbCrLf & SB.ToString & "</div>"
        End If
        Return tRes
    End Function


    ''' <summary>
    ''' Returns the complete ready-handler script, or "" with ErrorMessage set when the table is
    ''' missing or empty or when any step throws.
    ''' </summary>
    Private Function GenScript() As String
        Try

            If DataSource Is Nothing OrElse DataSource.Rows.Count = 0 Then
                ErrorMessage = "Not Data Available"
                Return ""
            End If


            Dim SB As New StringBuilder


            ' DataSource itself is replaced, so the JSON, the field lists and the column formats
            ' below all see the consolidated columns rather than the raw ones.
            DataSource = Consolidator.ConsolidatedDataTable(DataSource)

            ' GetJson has to run here, before PrepareData, because it sets VarDateFound, which
            ' GetColumnFormat reads when the value and field formats are built.
            VarDataSourceStr = "var pivotData= " & GetJson(DataSource) & ";"

            SB.AppendLine("$(function () {")
            SB.AppendLine(VarDataSourceStr)

            ' The selector uses the same ID that ToHTML gives the container div.
            SB.AppendLine("$(""#" + ID & """).ejPivotChart(")
            SB.AppendLine("{")
            SB.AppendLine("chartArea:")
            SB.AppendLine("{")
            SB.AppendLine("background: ""transparent""")
            SB.AppendLine("},")
            SB.AppendLine("border:")
            SB.AppendLine("{")
            SB.AppendLine("color: ""#FF0000"",")
            SB.AppendLine("width: 0,")
            SB.AppendLine("opacity: 0.35")
            SB.AppendLine(" },")


            ' Each helper returns a fragment that ends in a comma. PrepareData's output ends with
            ' the legend block and no trailing comma, so this order yields one valid object
            ' literal.
            SB.AppendLine(PrimaryXAxis)
            SB.AppendLine(PrimaryYAxis)
            SB.AppendLine(GetPallete())
            SB.AppendLine(PrepareData())
            SB.AppendLine("});")
            SB.AppendLine("});")
            ' Every occurrence of the token, matched case-insensitively, is replaced with
            ' LabelRotation clamped to zero or above. For example, -15 is written as 0.
            If LabelRotation < 0 Then LabelRotation = 0
            Dim ScriptStr As String = Replace(SB.ToString, "@@LABELROTATION@@", LabelRotation, Compare:=CompareMethod.Text)
            Return ScriptStr
        Catch ex As Exception
            ErrorMessage = "Not Data Available"

        End Try
        Return ""
    End Function


    ''' <summary>
    ''' Colors are chosen in this order: the style's custom palette, then the chart theme, then a
    ''' built-in list of 15 colors. ColorPallet is inserted raw between the brackets, so it must
    ''' already be a comma-separated list of quoted colors.
    ''' </summary>
    Private Function GetPallete() As String
        If Trim(Style.ColorPallet) <> "" Then
            Return " palette: [ " & Style.ColorPallet & "], "
        Else
            ' The If operator turns a Nothing theme into "" so that Trim gets a string.
            If Trim(If(BaseChart.ChartTheme, "")) <> "" Then
                Return " theme : '" + BaseChart.ChartTheme + "' ,"
            End If
        End If
        Return " palette: [ ""#093"",""#f90"",""#e94648"",""#69d2e7"",""#6a4a82"",""#f6b63f"",""#e27f2e"",""#c5c249"",""#cc99ff"",""#005276"",""#6699ff"",""#c39"",""#f06"",""#8bc652"",""#6fabb0""], "
    End Function
    ''' <summary>
    ''' Builds the primaryXAxis object: label rotation or intersect handling, major and minor grid
    ''' lines, extra style properties from Style.xAxis, and the formatted axis title.
    ''' </summary>
    Private Function PrimaryXAxis() As String
        Dim SB As New StringBuilder
        SB.AppendLine("primaryXAxis:")
        SB.AppendLine("{")


        ' "rotate45" gives 45 and "rotate90" gives 90. "wrapbyword" gives the widget's 'wrap' with
        ' no rotation. Any other value is passed through with its original casing. Empty or "none"
        ' (in any case) emits nothing, and a Nothing value compares equal to "" in VB, so it emits
        ' nothing too.
        If LabelIntersectAction <> "" AndAlso LabelIntersectAction.ToLower <> "none" Then
            If LabelIntersectAction.ToLower = "rotate45" Then
                SB.AppendLine("labelRotation: 45,")
            ElseIf LabelIntersectAction.ToLower = "rotate90" Then
                SB.AppendLine("labelRotation: 90,")
            ElseIf LabelIntersectAction.ToLower = "wrapbyword" Then
                SB.AppendLine("labelRotation: 0,")
                SB.AppendLine("labelIntersectAction: 'wrap',")
            Else
                SB.AppendLine("labelRotation: 0,")
                SB.AppendLine("labelIntersectAction: '" & LabelIntersectAction & "',")

            End If

        End If

        ' A grid line with no configured color is drawn white. Its visibility comes from the
        ' matching Show flag.
        SB.AppendLine("majorGridLines: {")
        If Style.xAxis.MajorGridLineColor <> "" Then
            SB.AppendLine("                    color: '" + Style.xAxis.MajorGridLineColor + "',")
        Else
            SB.AppendLine("                    color: 'white',")
        End If
        SB.AppendLine("visible: " & If(ShowMajorGridLinesXAxis = True, "true", "false") & ",")
        SB.AppendLine("                    width: 1")
        SB.AppendLine("                },")

        SB.AppendLine("minorGridLines : {")
        If Style.xAxis.MinorGridLineColor <> "" Then
            SB.AppendLine("                    color: '" + Style.xAxis.MinorGridLineColor + "',")
        Else
            SB.AppendLine("                    color: 'white',")
        End If
        SB.AppendLine("visible: " & If(ShowMinorGridLinesXAxis = True, "true", "false") & ",")

        SB.AppendLine("                    width: 1")
        SB.AppendLine("                },")


        ' Style.xAxis.ToString supplies extra axis properties as text. The comma is added only
        ' when there is something to separate.
        Dim AxisStyle As String = Style.xAxis.ToString
        If Trim(AxisStyle) <> "" Then
            SB.AppendLine(AxisStyle & ",")
        End If

        SB.AppendLine("    title: { ")
        If Style.xAxis.TitleFontStr <> "" Then
            SB.AppendLine(Style.xAxis.TitleFontStr & ",")
        End If
        ' For example, an xAxisTitle of "order_date" is displayed as "Order Date".
        SB.AppendLine("    text: """ & GetFormatedDisplayText(BaseChart.xAxisTitle) & """ ")

        SB.AppendLine("    }")

        SB.AppendLine("    },")
        Return SB.ToString
    End Function
    ''' <summary>
    ''' Mirrors PrimaryXAxis for the value axis but has no label rotation handling. It turns range
    ''' padding off and can append the page-level axis style.
    ''' </summary>
    Private Function PrimaryYAxis() As String
        Dim SB As New StringBuilder
        SB.AppendLine("primaryYAxis:")
        SB.AppendLine("{")

        SB.AppendLine("majorGridLines: {")
        If Style.yAxis.MajorGridLineColor <> "" Then
            SB.AppendLine("                    color: '" + Style.yAxis.MajorGridLineColor + "',")
        Else
            SB.AppendLine("                    color: 'white',")
        End If
        SB.AppendLine("visible: " & If(ShowMajorGridLinesYAxis = True, "true", "false") & ",")
        SB.AppendLine("                    width: 1")
        SB.AppendLine("                },")

        SB.AppendLine("minorGridLines : {")
        If Style.yAxis.MinorGridLineColor <> "" Then
            SB.AppendLine("                    color: '" + Style.yAxis.MinorGridLineColor + "',")
        Else
            SB.AppendLine("                    color: 'white',")
        End If
        SB.AppendLine("visible: " & If(ShowMinorGridLinesYAxis = True, "true", "false") & ",")
        SB.AppendLine("                    width: 1")
        SB.AppendLine("                },")

        SB.AppendLine("rangePadding: ""none"",")

        Dim AxisStyle As String = Style.yAxis.ToString
        If Trim(AxisStyle) <> "" Then
            SB.AppendLine(AxisStyle & ",")
        End If

        SB.AppendLine("    title: { ")
        If Style.yAxis.TitleFontStr <> "" Then
            SB.AppendLine(Style.yAxis.TitleFontStr & ",")
        End If

        ' The title has no trailing comma, so the optional page style below adds a leading comma
        ' instead.
        SB.AppendLine("    text: """ & GetFormatedDisplayText(BaseChart.yAxisTitle) & """ ")

        SB.AppendLine("    }")

        If DashboardPage IsNot Nothing AndAlso Trim(DashboardPage.ChartAxisStyle) <> "" Then
            SB.AppendLine("," & DashboardPage.ChartAxisStyle)
        End If

        SB.AppendLine("    },")
        Return SB.ToString
    End Function

    ''' <summary>
    ''' Maps the pivot chart enum to the member name used after ej.PivotChart.ChartTypes. Any value
    ''' not listed falls back to "Column".
    ''' </summary>
    Private Function GetChartType(SeriesType As dbChartBase.dbPivotChartType) As String
        Select Case SeriesType
            Case dbChartBase.dbPivotChartType.Column : Return "Column"
            Case dbChartBase.dbPivotChartType.StackingColumn : Return "StackingColumn"
            Case dbChartBase.dbPivotChartType.Bar : Return "Bar"
            Case dbChartBase.dbPivotChartType.StackingBar : Return "StackingBar"
            Case dbChartBase.dbPivotChartType.Line : Return "Line"
            Case dbChartBase.dbPivotChartType.StepLine : Return "StepLine"
            Case dbChartBase.dbPivotChartType.Spline : Return "Spline"
            Case dbChartBase.dbPivotChartType.Area : Return "Area"
            Case dbChartBase.dbPivotChartType.StepArea : Return "StepArea"
            Case dbChartBase.dbPivotChartType.SplineArea : Return "SplineArea"
            Case dbChartBase.dbPivotChartType.StackingArea : Return "StackingArea"
            Case dbChartBase.dbPivotChartType.Pie : Return "Pie"
            Case dbChartBase.dbPivotChartType.Doughnut : Return "Doughnut"
            Case dbChartBase.dbPivotChartType.Pyramid : Return "Pyramid"
            Case dbChartBase.dbPivotChartType.Funnel : Return "Funnel"
            Case dbChartBase.dbPivotChartType.Scatter : Return "Scatter"
            Case dbChartBase.dbPivotChartType.Bubble : Return "Bubble"
        End Select
        Return "Column"
    End Function
    ''' <summary>
    ''' Gives each new instance an id such as "c_" followed by 32 hex digits ("N" format has no
    ''' hyphens). The id starts with a letter and can be used both as an element id and inside
    ''' jQuery selectors.
    ''' </summary>
    Public Sub New()
        If Trim(_ID) = "" Then
            _ID = "c_" + System.Guid.NewGuid().ToString("N")
        End If
    End Sub
    Private Function PrepareData() As String
        Dim SB As New StringBuilder
        SB.AppendLine(GetDataArrays())
        Return SB.ToString
    End Function
    ''' <summary>
    ''' Builds the dataSource section (rows, optional columns, one value) followed by all
    ''' chart-level options. It relies on DataSource already being consolidated and on VarDateFound
    ''' having been set by GetJson.
    ''' </summary>
    Private Function GetDataArrays() As String
        Dim SB As New StringBuilder

        Dim SBData As New StringBuilder
        Dim SBRows As New StringBuilder
        Dim SBColumns As New StringBuilder
        Dim SBValues As New StringBuilder
        Dim SBFields As New StringBuilder

        Dim ColumnDataTypesStrings As New Dictionary(Of String, String)
        Dim ColumnDataTypesNums As New Dictionary(Of String, String)
        Dim FirstColStr As String = ""

        ' Serial-number columns (SNO_, S.NO., SNO., SNO, compared upper-case) are skipped.
        ' Integer, Short, Decimal and Double columns become value candidates. Every other type,
        ' dates included, becomes a row or column candidate. The dictionaries drop duplicate
        ' names.
        For Each colDt As System.Data.DataColumn In DataSource.Columns
            If colDt.ColumnName.ToUpper <> "SNO_" AndAlso colDt.ColumnName.ToUpper <> "S.NO." AndAlso colDt.ColumnName.ToUpper <> "SNO." AndAlso colDt.ColumnName.ToUpper <> "SNO" Then
                If colDt.DataType Is GetType(Integer) OrElse colDt.DataType Is GetType(Short) OrElse colDt.DataType Is GetType(Integer) OrElse colDt.DataType Is GetType(Decimal) OrElse colDt.DataType Is GetType(Double) OrElse colDt.DataType Is GetType(Short) Then
                    If Not ColumnDataTypesNums.ContainsKey(colDt.ColumnName) Then
                        ColumnDataTypesNums.Add(colDt.ColumnName, colDt.ColumnName)
                    End If
                Else

                    If Not ColumnDataTypesStrings.ContainsKey(colDt.ColumnName) Then
                        ColumnDataTypesStrings.Add(colDt.ColumnName, colDt.ColumnName)
                    End If
                End If
            End If
        Next

        SBData.AppendLine("dataSource: {")

        SBData.AppendLine("data: pivotData,")

        ' Only the first numeric column is used (Exit For). Its name is kept in FirstColStr for
        ' the value-axis title, which stays "" when the table has no numeric column.
        For Each s As String In ColumnDataTypesNums.Values
            If SBValues.Length > 0 Then SBValues.Append(",")
            SBValues.Append("{fieldName: """ & s & """,fieldCaption: """ & GetFormatedDisplayText(s) & """ " & GetColumnFormat(DataSource.Columns(s)) & " }")
            FirstColStr = s
            Exit For

        Next

        Dim RowColumnsList As List(Of String) = ColumnDataTypesStrings.Values.ToList
        Dim LowestIndex As Integer = 0
        Dim HighestIndex As Integer = RowColumnsList.Count - 1
        ' The condition is true for Area, Line, StackingArea, SplineArea, Spline, StepArea and
        ' StepLine. For those types the last text column is held back from rows so that it can
        ' become the series column.
        If Not (PivotChartType <> dbChartBase.dbPivotChartType.Area AndAlso PivotChartType <> dbChartBase.dbPivotChartType.Line AndAlso PivotChartType <> dbChartBase.dbPivotChartType.StackingArea AndAlso PivotChartType <> dbChartBase.dbPivotChartType.SplineArea AndAlso PivotChartType <> dbChartBase.dbPivotChartType.Spline AndAlso PivotChartType <> dbChartBase.dbPivotChartType.StepArea) OrElse PivotChartType = dbChartBase.dbPivotChartType.StepLine Then
            HighestIndex -= 1
        End If

        Dim i As Integer
        ' For example, with text columns Region, Product and Year on a Line chart, HighestIndex is
        ' 1, so Region and Product become rows and i ends at 2. On a Column chart all three become
        ' rows and i ends at 3.
        For i = LowestIndex To HighestIndex


            If SBRows.Length > 0 Then SBRows.Append(",")
            SBRows.Append("{fieldName: """ & RowColumnsList(i) & """,fieldCaption: """ & GetFormatedDisplayText(RowColumnsList(i)) & """ }")
        Next

        ' Carries on from where the rows loop stopped. Continuing the example, Year becomes the
        ' only column on a Line chart, and nothing is added on a Column chart. With a single text
        ' column on a Line chart, no rows are built and that column becomes the column.
        For i = i To RowColumnsList.Count - 1


            If SBColumns.Length > 0 Then SBColumns.Append(",")
            SBColumns.Append("{fieldName: """ & RowColumnsList(i) & """,fieldCaption: """ & GetFormatedDisplayText(RowColumnsList(i)) & """  }")
        Next

        For Each s As System.Data.DataColumn In DataSource.Columns

            If SBFields.Length > 0 Then SBFields.Append(",")
            SBFields.Append("{ fieldName: """ & s.ColumnName & """, fieldCaption: """ & GetFormatedDisplayText(s.ColumnName) & """ " & GetColumnFormat(s) & " }")
        Next

        ' The rows array is always written, even when it is empty.
        SBData.AppendLine("rows: [" & SBRows.ToString() & "],")

        ' Columns are written only for the line and area types, and only when at least one was
        ' collected.
        If Not (PivotChartType <> dbChartBase.dbPivotChartType.Area AndAlso PivotChartType <> dbChartBase.dbPivotChartType.Line AndAlso PivotChartType <> dbChartBase.dbPivotChartType.StackingArea AndAlso PivotChartType <> dbChartBase.dbPivotChartType.SplineArea AndAlso PivotChartType <> dbChartBase.dbPivotChartType.Spline AndAlso PivotChartType <> dbChartBase.dbPivotChartType.StepArea) OrElse PivotChartType = dbChartBase.dbPivotChartType.StepLine Then
            If SBColumns.Length > 0 Then SBData.AppendLine("columns: [" & SBColumns.ToString() & "],")
        End If
        ' The values array is the last property, so it has no trailing comma, and the next line
        ' closes the dataSource object.
        SBData.AppendLine("values: [" & SBValues.ToString() & "]")
        SBData.AppendLine("}, ")

        ' Chart-level options are collected in their own builder and appended after the dataSource
        ' section at the end.
        SB.AppendLine("size: {")
        SB.AppendLine("                    height: ""95%"",")
        SB.AppendLine("                    width: ""95%""")
        SB.AppendLine("               },")
        SB.AppendLine("isResponsive:  true,zooming : { enableScrollbar : true},")

        ' The chart type is set both at the top level and in commonSeriesOptions.
        SB.AppendLine("                                type: ej.PivotChart.ChartTypes." & GetChartType(PivotChartType) & ",")
        SB.AppendLine("                                commonSeriesOptions:   {")
        SB.AppendLine("                                    enableAnimation: true,")
        SB.AppendLine("                                    explode:true,")
        SB.AppendLine("                                    type: ej.PivotChart.ChartTypes." & GetChartType(PivotChartType) & ", tooltip:  { visible: true }")

        ' The tooltip line above has no trailing comma, so each optional block opens with one.
        ' Line and area types get visible 8x8 circle markers. These types never overlap with Pie
        ' or Doughnut, so at most one marker block is written.
        If Not (PivotChartType <> dbChartBase.dbPivotChartType.Area AndAlso PivotChartType <> dbChartBase.dbPivotChartType.Line AndAlso PivotChartType <> dbChartBase.dbPivotChartType.StackingArea AndAlso PivotChartType <> dbChartBase.dbPivotChartType.SplineArea AndAlso PivotChartType <> dbChartBase.dbPivotChartType.Spline AndAlso PivotChartType <> dbChartBase.dbPivotChartType.StepArea) OrElse PivotChartType = dbChartBase.dbPivotChartType.StepLine Then
            SB.AppendLine(",marker:")
            SB.AppendLine("                    {")
            SB.AppendLine("                        shape: 'circle',")
            SB.AppendLine("                        size:")
            SB.AppendLine("                        {")
            SB.AppendLine("                          height: 8, width: 8")
            SB.AppendLine("                        },")
            SB.AppendLine("                        visible: true")
            SB.AppendLine("                    },")
        End If
        ' Data labels with bezier connectors placed outside the slices are added only when
        ' ShowPieLabels is set and the type is Pie or Doughnut.
        If ShowPieLabels Then
            If PivotChartType = dbChartBase.dbPivotChartType.Pie OrElse PivotChartType = dbChartBase.dbPivotChartType.Doughnut Then
                SB.AppendLine(",marker:")
                SB.AppendLine("{")
                SB.AppendLine("      dataLabel:")
                SB.AppendLine("          {")
                SB.AppendLine("              visible:true,")
                SB.AppendLine("              shape: 'rectangle',")
                SB.AppendLine("              connectorLine: { type: 'bezier',color: 'black' },")
                SB.AppendLine("              font: {size:'14px'}")
                SB.AppendLine("           }")
                SB.AppendLine("},")

                SB.AppendLine("labelPosition:'outsideExtended',")
                SB.AppendLine("smartLabelEnabled:true,")



            End If
        End If

        SB.AppendLine("                                },")
        ' Uses the raw name of the value column, without GetFormatedDisplayText.
        SB.AppendLine("                                primaryYAxis: { title: { text: """ & FirstColStr & """ } },")
        SB.AppendLine("                                load: ""loadTheme"",")

        SB.AppendLine("enableMultiLevelLabels: false ,")
        ' A title is written only when ChartTitle is not blank and the page has DoNotPlotContainer
        ' set. Style.Title.ToString adds extra title properties when it is not blank.
        If Trim(BaseChart.ChartTitle) <> "" Then

            If BaseChart.DashboardPage IsNot Nothing AndAlso BaseChart.DashboardPage.DoNotPlotContainer = True Then

                Dim TitleStr As String = Style.Title.ToString
                SB.AppendLine("title: {")
                If Trim(TitleStr) <> "" Then
                    SB.AppendLine(TitleStr & ",")
                End If
                SB.AppendLine("text: '" & BaseChart.ChartTitle & "' ")
                SB.AppendLine("},")
            Else

            End If

        End If
        SB.AppendLine(" legend:")
        SB.AppendLine("{")
        ' The legend is hidden only for LegendPosition None. Every other position shows it.
        SB.AppendLine("   visible: " & If(BaseChart.LegendPosition = enumLegendPosition.None, "false", "true") & ",")

        ' A non-blank legend style replaces the default thin black border.
        Dim LegendStr As String = Style.Legend.ToString
        If Trim(LegendStr) <> "" Then
            SB.AppendLine(LegendStr.ToString & ",")
        Else
            SB.AppendLine("   border:{color:'black', width:1},")

        End If

        ' Positions map to a side plus an alignment of near, center or far. None, or any other
        ' unlisted value, writes no position at all.
        Select Case BaseChart.LegendPosition
            Case enumLegendPosition.BottomCenter
                SB.AppendLine("   position: ""bottom"", ")
                SB.AppendLine("   alignment: ""center"",")
            Case enumLegendPosition.BottomLeft
                SB.AppendLine("   position: ""bottom"", ")
                SB.AppendLine("   alignment: ""near"",")
            Case enumLegendPosition.BottomRight
                SB.AppendLine("   position: ""bottom"", ")
                SB.AppendLine("   alignment: ""far"",")
            Case enumLegendPosition.LeftCenter
                SB.AppendLine("   position: ""left"", ")
                SB.AppendLine("   alignment: ""center"",")
            Case enumLegendPosition.LeftBottom
                SB.AppendLine("   position: ""left"", ")
                SB.AppendLine("   alignment: ""far"",")
            Case enumLegendPosition.LeftTop
                SB.AppendLine("   position: ""left"", ")
                SB.AppendLine("   alignment: ""near"",")
            Case enumLegendPosition.RightBottom
                SB.AppendLine("   position: ""right"", ")
                SB.AppendLine("   alignment: ""far"",")
            Case enumLegendPosition.RightCenter
                SB.AppendLine("   position: ""right"", ")
                SB.AppendLine("   alignment: ""center"",")
            Case enumLegendPosition.RightTop
                SB.AppendLine("   position: ""right"", ")
                SB.AppendLine("   alignment: ""near"",")
            Case enumLegendPosition.TopCenter
                SB.AppendLine("   position: ""top"", ")
                SB.AppendLine("   alignment: ""center"",")
            Case enumLegendPosition.TopLeft
                SB.AppendLine("   position: ""top"", ")
                SB.AppendLine("   alignment: ""near"",")
            Case enumLegendPosition.TopRight
                SB.AppendLine("   position: ""top"", ")
                SB.AppendLine("   alignment: ""far"",")
        End Select
        SB.AppendLine("   textOverflow:""none"",")

        SB.AppendLine("   title:")
        SB.AppendLine("       {")
        ' A default 15px font is supplied only when the style has no legend font object.
        ' TitleFontStr can still add title font properties either way.
        If Style.Legend.Font Is Nothing Then

            SB.AppendLine("           font:")
            SB.AppendLine("               {          size:""15px"",")
            SB.AppendLine("                           fontFamily: ""Segoe UI"",")
            SB.AppendLine("                       fontStyle: ""normal""")
            SB.AppendLine("               },")
        End If
        SB.AppendLine("           text:""Values"",")
        If Trim(Style.Legend.TitleFontStr) <> "" Then
            SB.AppendLine(Style.Legend.TitleFontStr & ",")
        End If
        SB.AppendLine("           textAlignment:""center"" ")
        SB.AppendLine("       }")

        ' Closes the legend without a trailing comma, making it the last option before GenScript
        ' writes "});".
        SB.AppendLine("}")

        ' Puts the dataSource section ahead of the chart options, giving PrepareData's full
        ' output.
        SBData.AppendLine(SB.ToString)


        Return SBData.ToString

    End Function

    ''' <summary>
    ''' Returns a format suffix that starts with a comma, for placing after fieldCaption inside a
    ''' field object. Numeric columns get two-decimal formatting. Date columns get date grouping
    ''' only once GetJson has found a date: year, quarter, month and day when
    ''' GroupByDateInPivotTable is set, otherwise day only. Every other column gets "".
    ''' </summary>
    Private Function GetColumnFormat(DtCol As DataColumn) As String
        If DtCol.DataType Is GetType(Integer) OrElse DtCol.DataType Is GetType(Short) OrElse DtCol.DataType Is GetType(Integer) OrElse DtCol.DataType Is GetType(Decimal) OrElse DtCol.DataType Is GetType(Double) OrElse DtCol.DataType Is GetType(Short) Then
            Return ", format:""decimal"", formatstring: ""n2"""
        ElseIf DtCol.DataType Is GetType(Date) Then
            If VarDateFound Then
                If Me.GroupByDateInPivotTable Then
                    Return ", format:""date"", formatString: ""yyyy-MM-dd"",groupByDate: { interval: [""yyyy"", ""qqq"", ""MMMM"", ""yyyy-MM-dd""] },delimiter : ""-"""
                Else
                    Return ", format:""date"", formatString: ""yyyy-MM-dd"",groupByDate: { interval: [""yyyy-MM-dd""] },delimiter : ""-"""
                End If
            Else
                Return ""
            End If

        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Serializes the table as an array of objects, one per row, keyed by column name. Date cells
    ''' become "dd/MM/yyyy" strings, or "" when they do not parse. Numeric cells are rounded to two
    ''' places, and other cells are passed to the serializer as they are.
    ''' </summary>
    Public Function GetJson(dt As DataTable) As String
        Dim serializer As System.Web.Script.Serialization.JavaScriptSerializer = New System.Web.Script.Serialization.JavaScriptSerializer()

        Dim rows As List(Of Dictionary(Of String, Object)) = New List(Of Dictionary(Of String, Object))()
        Dim row As Dictionary(Of String, Object)

        For Each dr As DataRow In dt.Rows
            row = New Dictionary(Of String, Object)()
            For Each col As DataColumn In dt.Columns

                If col.DataType Is GetType(Date) Then
                    If IsDate(dr(col)) Then
                        row.Add(col.ColumnName, Format(CDate(dr(col)), "dd/MM/yyyy"))
                        VarDateFound = True
                    Else
                        row.Add(col.ColumnName, "")
                    End If
                ElseIf col.DataType Is GetType(Integer) OrElse col.DataType Is GetType(Short) OrElse col.DataType Is GetType(Integer) OrElse col.DataType Is GetType(Decimal) OrElse col.DataType Is GetType(Double) OrElse col.DataType Is GetType(Short) Then
                    ' Concatenating with "" turns DBNull into "", and Val("") is 0, so an empty
                    ' numeric cell is sent as 0. For example, 3.14159 becomes 3.14.
                    row.Add(col.ColumnName, Math.Round(Val(dr(col) & ""), 2))
                Else
                    row.Add(col.ColumnName, dr(col))
                End If
            Next
            rows.Add(row)
        Next

        Dim Result As String = serializer.Serialize(rows)

        ' These replacements run over the whole JSON text. A string stored as "||abc||" loses both
        ' its quotes and its markers and becomes the bare expression abc. The next two lines turn
        ' Date(|x|) into Date("x"). Removing the quote-and-marker pairs first leaves any single
        ' bars for the Date rewrite.
        Result = Replace(Result, """||", "", Compare:=CompareMethod.Text)
        Result = Replace(Result, "||""", "", Compare:=CompareMethod.Text)
        Result = Replace(Result, "Date(|", "Date(""", Compare:=CompareMethod.Text)
        Result = Replace(Result, "|)", """)", Compare:=CompareMethod.Text)

        Return Result

    End Function

    ''' <summary>
    ''' Turns field names into captions. Underscores and hyphens become spaces, brackets, angle
    ''' brackets and parentheses are removed, and the result is proper-cased. For example,
    ''' "[net_sales]" becomes "Net Sales". Proper case also lowers the rest of each word, so "GDP"
    ''' becomes "Gdp".
    ''' </summary>
    Private Function GetFormatedDisplayText(Value As String) As String
        Value = Replace(Value, "_", " ", Compare:=CompareMethod.Text)
        Value = Replace(Value, "-", " ", Compare:=CompareMethod.Text)
        Value = Replace(Value, "[", "", Compare:=CompareMethod.Text)
        Value = Replace(Value, "]", "", Compare:=CompareMethod.Text)
        Value = Replace(Value, "<", "", Compare:=CompareMethod.Text)
        Value = Replace(Value, ">", "", Compare:=CompareMethod.Text)
        Value = Replace(Value, "(", "", Compare:=CompareMethod.Text)
        Value = Replace(Value, ")", "", Compare:=CompareMethod.Text)

        Return StrConv(Value, VbStrConv.ProperCase)
    End Function

End Class
