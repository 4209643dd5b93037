' Builds dashboard pieces in a fixed order for one chosen template. Two queues hold that order:
' one of panel column widths, read by the parameterless NextContainer, and one of chart kinds,
' read by both GetChartObject and GetChartObjectAdv. Each queue is refilled from the template's
' sequence once it runs empty, so the layout repeats in a cycle. Calling both chart methods on one
' instance moves through a single shared chart sequence.
Imports Logic.Net.HTMLDashboardObjects

''' <summary>
''' Predifind templates to automatically construct dashboards/sections
''' </summary>
Public Class dbTemplateManager
    Implements IDisposable

    ''' <summary>
    ''' Selects which width list ResetQueue loads and which chart list ResetChartQueue loads.
    ''' </summary>
    Public Enum dbTemplateType
        Template1
        Template2
        Template3
    End Enum

    ''' <summary>
    ''' Used only by the NextContainer overload that takes a type; it does not affect either queue.
    ''' </summary>
    Public Enum dbPanelType
        Panel4Cols
        Panel6Cols
        Panel8Cols
        PanelFullWidth
    End Enum

    ''' <summary>
    ''' Entries of the chart sequence. No template enqueues Table, so its cases below are reached
    ''' only if something else puts it in the queue.
    ''' </summary>
    Friend Enum dbChartType
        BarChart
        PieChart
        Donought
        LineChart
        AreaChart
        Table
        MultiSeriesLineChart
    End Enum

    Private Template As dbTemplateType
    ''' <summary>
    ''' Column widths waiting to become panels. It starts empty, so the first NextContainer call
    ''' fills it.
    ''' </summary>
    Private dbContainerQueue As Queue(Of Integer) = New Queue(Of Integer)

    ''' <summary>
    ''' Chart kinds waiting to be built. GetChartObject and GetChartObjectAdv both dequeue from it.
    ''' </summary>
    Private dbChartQueue As Queue(Of dbChartType) = New Queue(Of dbChartType)
    Private ColsCounter As Object = 12

    Public DoNoPlotLabels As Boolean

    ''' <summary>
    ''' Stores the template only. Neither queue is filled until the first NextContainer or chart
    ''' call.
    ''' </summary>
    Public Sub New(ByVal Template As dbTemplateType)
        Me.Template = Template
        ColsCounter = 12
    End Sub

    ''' <summary>
    ''' Clears the width queue and reloads it from the template's comma list. It also calls
    ''' ResetChartQueue, which appends the chart sequence to whatever is still in the chart queue
    ''' rather than replacing it.
    ''' </summary>
    Private Sub ResetQueue()
        Dim nQ As String = ""
        dbContainerQueue.Clear()
        Select Case Template
            Case dbTemplateType.Template1
                nQ = "8,4,6,6,4,4,4,4,4,4,4,4"
            Case dbTemplateType.Template2
                nQ = "4,8,4,4,4,4,4,4,4,4,4,4,4"
            Case dbTemplateType.Template3
                nQ = "4,4,4,4,4,4,8,4,4,8,4,4,4"
        End Select
        ResetChartQueue()
        ' For example, "8,4,6,6" splits into four strings, and each is converted and enqueued as
        ' 8, 4, 6, 6, in that order.
        Dim nQS As String() = Split(nQ, ",")
        For Each it As String In nQS
            dbContainerQueue.Enqueue(CType(it, Integer))
        Next
    End Sub
    ''' <summary>
    ''' Appends the template's chart sequence without clearing first. The sequence is 6 entries long
    ''' for Template1 and 5 for each of the other two.
    ''' </summary>
    Private Sub ResetChartQueue()
        Select Case Template
            Case dbTemplateType.Template1
                dbChartQueue.Enqueue(dbChartType.BarChart)
                dbChartQueue.Enqueue(dbChartType.LineChart)
                dbChartQueue.Enqueue(dbChartType.PieChart)
                dbChartQueue.Enqueue(dbChartType.AreaChart)
                dbChartQueue.Enqueue(dbChartType.MultiSeriesLineChart)
                dbChartQueue.Enqueue(dbChartType.Donought)
            Case dbTemplateType.Template2
                dbChartQueue.Enqueue(dbChartType.Donought)
                dbChartQueue.Enqueue(dbChartType.LineChart)
                dbChartQueue.Enqueue(dbChartType.AreaChart)
                dbChartQueue.Enqueue(dbChartType.BarChart)
                dbChartQueue.Enqueue(dbChartType.BarChart)
            Case dbTemplateType.Template3
                dbChartQueue.Enqueue(dbChartType.AreaChart)
                dbChartQueue.Enqueue(dbChartType.BarChart)
                dbChartQueue.Enqueue(dbChartType.BarChart)
                dbChartQueue.Enqueue(dbChartType.Donought)
                dbChartQueue.Enqueue(dbChartType.LineChart)
        End Select
    End Sub

    ''' <summary>
    ''' Generate new Panel objects
    ''' </summary>
    Public Function NextContainer()
        ' Refilling on empty makes the widths cycle. With Template1, the 13th call starts over at
        ' 8.
        If dbContainerQueue.Count = 0 Then ResetQueue()
        ' Widths 4, 6, 8 and 12 map to panel classes. Any other value, including 5 and 7, falls
        ' through to the full-width panel below.
        Select Case dbContainerQueue.Dequeue
            Case 4
                Return New dbSortablePanel4Col
            Case 6
                Return New dbSortablePanel6Col
            Case 8
                Return New dbSortablePanel8Col
            Case 12
                Return New dbSortablePanelFullWidth
            Case 5
            Case 7
        End Select
        Return New dbSortablePanelFullWidth
    End Function
    ''' <summary>
    ''' Generate new Panel objects
    ''' Based on the specified panel type
    ''' </summary>
    Public Function NextContainer(ByVal Type As dbPanelType)
        ' Builds directly from the requested type and reads neither queue. Panel types without a
        ' match of their own get the full-width panel.
        Select Case Type
            Case dbPanelType.Panel4Cols
                Return New dbSortablePanel4Col
            Case dbPanelType.Panel6Cols
                Return New dbSortablePanel6Col
            Case dbPanelType.Panel8Cols
                Return New dbSortablePanel8Col
            Case Else
                Return New dbSortablePanelFullWidth
        End Select
    End Function
    ''' <summary>
    ''' Generate a new Chart object
    ''' Each object is chosen based on the predefined template queue
    ''' </summary>
    Public Function GetChartObject(ByVal Dt As DataTable)
        ' The chart queue refills on its own when empty. With Template2, calls yield donut, line,
        ' area, bar and bar, then donut again.
        If dbChartQueue.Count = 0 Then ResetChartQueue()
        Select Case dbChartQueue.Dequeue
            Case dbChartType.AreaChart
                Dim dbCh As New d3LineChart
                ' An area chart is a line chart with this flag set.
                dbCh.UseAsAreaChart = True
                dbCh.DataSource = Dt
                Return dbCh
            Case dbChartType.BarChart
                Dim dbCh As New d3BarChart
                dbCh.DataSource = Dt
                Return dbCh
            Case dbChartType.Donought
                Dim dbCh As New d3PieChart
                dbCh.PlotAsDonought = True
                dbCh.DataSource = Dt
                Return dbCh
            Case dbChartType.LineChart
                Dim dbCh As New d3LineChart
                dbCh.DataSource = Dt
                Return dbCh
            Case dbChartType.MultiSeriesLineChart
                ' Built exactly like the plain line chart case.
                Dim dbCh As New d3LineChart
                dbCh.DataSource = Dt
                Return dbCh
            Case dbChartType.PieChart
                Dim dbCh As New d3PieChart
                dbCh.PlotAsDonought = False
                dbCh.DataSource = Dt
                Return dbCh
            Case dbChartType.Table
                ' Returned without DataSource being set.
                Dim dbCh As New dbTable
                Return dbCh
        End Select
        ' Reached only when the dequeued value matches none of the cases above.
        Return New d3BarChart
    End Function
    ''' <summary>
    ''' Follows the same queue and sequence as GetChartObject, but builds a general dbChart whose
    ''' ChartType is mapped from the entry. The PieChart and Table entries still produce d3PieChart
    ''' and dbTable.
    ''' </summary>
    Public Function GetChartObjectAdv(ByVal Dt As DataTable)
        If dbChartQueue.Count = 0 Then ResetChartQueue()
        Select Case dbChartQueue.Dequeue
            Case dbChartType.AreaChart
                Dim dbCh As New dbChart
                dbCh.ChartType = dbChartBase.dbChartType.AreaChart
                dbCh.UseAsAreaChart = True
                dbCh.DataSource = Dt
                Return dbCh
            Case dbChartType.BarChart
                Dim dbCh As New dbChart
                dbCh.ChartType = dbChartBase.dbChartType.BarChart
                dbCh.DataSource = Dt
                Return dbCh
            Case dbChartType.Donought
                Dim dbCh As New dbChart
                dbCh.ChartType = dbChartBase.dbChartType.PieChart
                dbCh.PlotAsDonought = True
                dbCh.DataSource = Dt
                Return dbCh
            Case dbChartType.LineChart
                Dim dbCh As New dbChart
                dbCh.ChartType = dbChartBase.dbChartType.LineChart
                dbCh.DataSource = Dt
                Return dbCh
            Case dbChartType.MultiSeriesLineChart
                Dim dbCh As New dbChart
                ' Multi-series entries map to the ordinary LineChart type.
                dbCh.ChartType = dbChartBase.dbChartType.LineChart
                dbCh.DataSource = Dt
                Return dbCh
            Case dbChartType.PieChart
                Dim dbCh As New d3PieChart
                dbCh.PlotAsDonought = False
                dbCh.DataSource = Dt
                Return dbCh
            Case dbChartType.Table
                Dim dbCh As New dbTable
                Return dbCh
        End Select
        Dim ched As New dbChart
        ched.ChartType = dbChartBase.dbChartType.BarChart
        ' Values matching no case end here, and the caller receives Nothing rather than the object
        ' created just above.
        Return Nothing
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' No resources are released here; the method only records that disposal ran.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
    End Sub
#End Region

End Class
