' Renders a DataTable as a small Syncfusion ejSparkline chart. Build resets the stylesheet list,
' and GenScript writes the data as a page variable named after ID, then builds the widget call
' with the type and colours from SparkChartType, FillColor and StrokeColor. PrepareData and
' GetDataArrays add the data binding, choosing x and y columns by type. ToHTML emits the
' fixed-height container or an error block depending on ErrorMessage, and results are copied onto
' BaseChart when one is attached.
Imports System.Web.Script.Serialization
<Serializable()> _
Public Class SyncfusionSparkline
    Inherits Logic.NET.HTMLDashboardObjects.dbChartBase

    ''' <summary>
    ''' These values are turned into the widget's type option by GetChartType, and line is the
    ''' default for SparkChartType.
    ''' </summary>
    Public Enum enumSparkLineChartType
        line = 0
        area
        column
    End Enum


    Public Overrides Sub Build()
        If BaseChart IsNot Nothing Then
            If Parent Is Nothing Then
                Parent = BaseChart.Parent
            End If
        End If
        ' The list is emptied on each Build so repeated builds keep one stylesheet link. It is
        ' themed by PivotTheme, or flat-azure when that is empty, and the <<DOMAIN>> token stays
        ' in the text as written.
        LstJSFiles.Clear()
        If Not String.IsNullOrEmpty(PivotTheme) Then
            LstJSFiles.Add("<link href=""<<DOMAIN>>/16.1.0.37/js/web/" + Trim(PivotTheme) + "/ej.web.all.min.css"" rel=""stylesheet"">")
        Else
            LstJSFiles.Add("<link href=""<<DOMAIN>>/16.1.0.37/js/web/flat-azure/ej.web.all.min.css"" rel=""stylesheet"">")
        End If

        ErrorMessage = ""
        Script = GenScript()

        If Trim(ErrorMessage) = "" Then
            FunctionCall = functionID & "();"
        Else
            FunctionCall = ""
        End If
        ' Whatever the branch above chose, FunctionCall ends empty here.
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
        Dim sb As New System.Text.StringBuilder()
        If Trim(ErrorMessage) <> "" Then
            sb.AppendLine("<div id=""" & ID & "_error"" class=""height-xs"" style=""padding:  0px; position: relative;"">")
            sb.AppendLine(ErrorMessage)
            sb.AppendLine("</div>")
        Else
            ' The 80 px height is fixed, and unlike the grid there is no column wrapper whatever
            ' Parent holds.
            sb.AppendLine("<div id=""" & ID & """ style=""padding: 0px; position: relative;height: 80px;"">")
            sb.AppendLine("</div>")
        End If
        Dim ret As String = sb.ToString()
        Return ret
    End Function

    Public Function GetJson(ByVal dt As DataTable) As String
        ' A single column becomes a bare number array, each cell run through Val and written in
        ' invariant culture. For example, cells 3, "4.5" and "abc" give [3,4.5,0].
        If dt.Columns.Count = 1 Then
            Dim Txt As String = ""
            For Each rowItem In dt.Rows
                If Not String.IsNullOrEmpty(Txt) Then
                    Txt &= ","
                End If
                Txt &= Val(rowItem(rowItem.Table.Columns(0).ColumnName)).ToString(System.Globalization.CultureInfo.InvariantCulture)
            Next
            Return "[" & Txt & "]"
        End If
        ' With several columns, each row becomes an object keyed by column name, which xName and
        ' yName in GetDataArrays refer to.
        Dim js As New JavaScriptSerializer()
        Dim rows As New List(Of Dictionary(Of String, Object))()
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
    Public Property StrokeColor As String
    Public Property FillColor As String
    Public Property BackgroundColor As String = "transparent"

    Private Function GenScript() As String
        Try
            If DataSource Is Nothing OrElse DataSource.Rows.Count = 0 Then
                ErrorMessage = "Not Data Available"
                Return ""
            End If
            Dim sb As New System.Text.StringBuilder
            Dim DataTxt As String
            ' The data is declared as a variable named data plus ID so GetDataArrays can bind to
            ' it by name. It is built from DataSource before PrepareData runs Consolidate.
            DataTxt = "var data" & ID & "= " & GetJson(DataSource) & ";"
            sb.AppendLine(DataTxt)
            sb.AppendLine("$(""#" & ID & """).ejSparkline(")
            sb.AppendLine("{")
            sb.AppendLine("isResponsive: true,")
            sb.AppendLine(" tooltip: {")
            sb.AppendLine("visible: true,")
            sb.AppendLine("font: {")
            sb.AppendLine("size: '12px',")
            sb.AppendLine(" }")
            sb.AppendLine("},")
            sb.AppendLine("type: """ & GetChartType() & """,")
            ' Fill applies only to area and column types, and a stroke adds a 2-pixel width for
            ' every type. Trim treats an unset colour as empty, so it is skipped.
            If SparkChartType = enumSparkLineChartType.area OrElse SparkChartType = enumSparkLineChartType.column Then
                If Trim(FillColor) <> "" Then
                    sb.AppendLine("fill :""" & FillColor & """,")
                End If
                If Trim(StrokeColor) <> "" Then
                    sb.AppendLine("stroke:""" & StrokeColor & """,")
                    sb.AppendLine("width: 2,")
                End If
            ElseIf SparkChartType = enumSparkLineChartType.line Then
                If Trim(StrokeColor) <> "" Then
                    sb.AppendLine("stroke:""" & StrokeColor & """,")
                    sb.AppendLine("width: 2,")
                End If
            End If
            ' PrepareData supplies the last options, including dataSource, before the object
            ' literal closes.
            sb.AppendLine(PrepareData())
            sb.AppendLine("});")
            Return sb.ToString()
        Catch ex As Exception
            ErrorMessage = "Not Data Available"
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Any SparkChartType value outside the three cases falls back to line.
    ''' </summary>
    Private Function GetChartType() As Object
        Select Case SparkChartType
            Case enumSparkLineChartType.line
                Return "line"
            Case enumSparkLineChartType.column
                Return "column"
            Case enumSparkLineChartType.area
                Return "area"

        End Select
        Return "line"
    End Function
    ''' <summary>
    ''' Joins the first column's values with commas, without brackets. Unlike GetJson, the numbers
    ''' are turned into text in the current culture.
    ''' </summary>
    Private Function GetData() As String
        Dim Txt As String = ""
        For Each row In DataSource.Rows
            If Not String.IsNullOrEmpty(Txt) Then
                Txt &= ","
            End If
            Txt &= Val(row(row.Table.Columns(0).ColumnName))
        Next
        Return Txt
    End Function


    Public Property SparkChartType As enumSparkLineChartType = enumSparkLineChartType.line
    ''' <summary>
    ''' New sparklines get an id of c_ plus a 32-digit hex GUID, used for the container, the data
    ''' variable and the widget call.
    ''' </summary>
    Public Sub New()
        If Trim(_ID) = "" Then
            _ID = "c_" & System.Guid.NewGuid().ToString("N")
        End If
    End Sub

    Dim TempSeriesType As New List(Of dbChart.SeriesType)
    Private Function PrepareData() As String

        ' Consolidate is called on DataSource before the column scan in GetDataArrays runs.
        Consolidator.Consolidate(DataSource)
        Return GetDataArrays()
    End Function

    Private Function GetDataArrays() As String
        Dim sbBValues As New System.Text.StringBuilder
        Dim sbCValues As New System.Text.StringBuilder
        Dim sbBPValues As New System.Text.StringBuilder
        Dim sbCPValues As New System.Text.StringBuilder
        Dim sbLables As New System.Text.StringBuilder

        Dim sbJson As New System.Text.StringBuilder

        Dim ColsInt As New Dictionary(Of String, String)
        Dim ColsString As New Dictionary(Of String, String)
        For Each oCol As DataColumn In DataSource.Columns
            ' Serial-number columns named SNO_, S.NO., SNO. or SNO in any case are ignored.
            ' Numeric columns go to ColsInt and all others to ColsString.
            If oCol.ColumnName.ToUpper() = "SNO_" OrElse oCol.ColumnName.ToUpper() = "S.NO." OrElse oCol.ColumnName.ToUpper = "SNO." OrElse oCol.ColumnName.ToUpper = "SNO" Then

            Else
                If oCol.DataType Is GetType(Integer) OrElse oCol.DataType Is GetType(Short) OrElse oCol.DataType Is GetType(Integer) OrElse oCol.DataType Is GetType(Decimal) OrElse oCol.DataType Is GetType(Double) OrElse oCol.DataType Is GetType(Short) Then
                    If Not ColsInt.ContainsKey(oCol.ColumnName) Then
                        ColsInt.Add(oCol.ColumnName, oCol.ColumnName)
                    End If
                Else
                    If Not ColsString.ContainsKey(oCol.ColumnName) Then
                        ColsString.Add(oCol.ColumnName, oCol.ColumnName)
                    End If
                End If
            End If
        Next


        ' With several columns, the first non-numeric column becomes the x axis and the first
        ' numeric one the y axis; columns SNo, Month and Sales give xName Month and yName Sales. A
        ' table lacking either kind throws here on the empty list.
        If DataSource.Columns.Count > 1 Then
            sbJson.AppendLine("dataSource: data" & ID & ",")
            sbJson.AppendLine("xName:""" & ColsString.Values.ToList()(0) & """,")
            sbJson.AppendLine("yName:""" & ColsInt.Values.ToList()(0) & """,")
            ' This type key follows the one written in GenScript. In a JavaScript object literal
            ' the later key wins, so it repeats the chosen type.
            sbJson.AppendLine("type:""" & GetChartType() & """,")
        Else
            ' A single column binds directly to the number array that GetJson produced.
            sbJson.AppendLine("dataSource: data" & ID & ",")
        End If

        Return sbJson.ToString()

    End Function

    Private Function GetPallete() As String

        ' Style.ColorPallet wins, then the chart theme from BaseChart, then a fixed fifteen-colour
        ' palette. Each result ends with a comma so it can be spliced into an object literal.
        If Trim(Style.ColorPallet) <> "" Then
            Return " palette: [ " & Style.ColorPallet & "], "
        ElseIf Trim(If(BaseChart.ChartTheme, "")) <> "" Then
            Return " theme : '" + BaseChart.ChartTheme + "' ,"
        End If
        Return " palette: [ ""#093"",""#f90"",""#e94648"",""#69d2e7"",""#6a4a82"",""#f6b63f"",""#e27f2e"",""#c5c249"",""#cc99ff"",""#005276"",""#6699ff"",""#c39"",""#f06"",""#8bc652"",""#6fabb0""], "
    End Function

    ''' <summary>
    ''' Maps a general chart series type to its Syncfusion name. SemiPie shares pie, and any
    ''' unlisted value gives column.
    ''' </summary>
    Private Function GetChartType(ByVal SeriesType As dbChart.SeriesType) As String
        Select Case SeriesType
            Case dbChart.SeriesType.Column
                Return "column"
            Case dbChart.SeriesType.Line
                Return "line"
            Case dbChart.SeriesType.Area
                Return "area"
            Case dbChart.SeriesType.Pie
                Return "pie"
            Case dbChart.SeriesType.bar
                Return "bar"
            Case dbChart.SeriesType.doughnut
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
        End Select
        Return "column"
    End Function
End Class
