' Hands out dashboard panel containers and chart objects in a fixed rotating order chosen by the
' template. Containers come from a queue of column widths and charts from a queue of chart kinds;
' each queue is refilled from the template's list when it runs empty, so the sequence repeats
' indefinitely. Refilling the container queue also appends a fresh copy of the chart list.
' GetChartObject builds d3 chart objects while GetChartObjectAdv builds dbChart objects, but both
' draw from the same chart queue.
Imports System.Data
Imports Logic.Net.HTMLDashboardObjects

Public Class dbTemplateManager
    Implements IDisposable
    Friend Enum dbChartType
        BarChart
        PieChart
        Donought
        LineChart
        AreaChart
        Table
        MultiSeriesLineChart
    End Enum
    Public Enum dbPanelType
        Panel4Cols
        Panel6Cols
        Panel8Cols
        PanelFullWidth
    End Enum
    Public Enum dbTemplateType
        Template1
        Template2
        Template3
    End Enum
    Private Template As dbTemplateType
    ''' <summary>
    ''' Panel widths in grid columns; NextContainer turns 4, 6 and 8 into matching panels and 12
    ''' into a full-width panel.
    ''' </summary>
    Private dbContainerQueue As New Queue(Of Integer)
    Private dbChartQueue As New Queue(Of dbChartType)
    Private ColsCounter As Object = 12
    Public DoNoPlotLabels As Boolean
    Sub New(Template As dbTemplateType)
        Me.Template = Template
        ColsCounter = 12


    End Sub
    ''' <summary>
    ''' Clears only the container queue; the chart queue is not cleared, so any charts still waiting
    ''' stay ahead of the newly appended ones.
    ''' </summary>
    Private Sub ResetQueue()
        Dim Collections As String = ""
        dbContainerQueue.Clear()
        Select Case Template
            Case dbTemplateType.Template1
                Collections = "8,4,6,6,4,4,4,4,4,4,4,4"
            Case dbTemplateType.Template2
                Collections = "4,8,4,4,4,4,4,4,4,4,4,4,4"
            Case dbTemplateType.Template3
                Collections = "4,4,4,4,4,4,8,4,4,8,4,4,4"
        End Select
        ResetChartQueue()

        ' Split yields strings, which are converted to Integer as they enter the queue. For
        ' Template1, the first NextContainer call yields an 8-column panel and the second a
        ' 4-column panel.
        For Each i As String In Split(Collections, ",")
            dbContainerQueue.Enqueue(i)
        Next

    End Sub
    ''' <summary>
    ''' Appends without clearing, so each call lengthens the queue by the template's list: five or
    ''' six kinds depending on the template.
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
    ''' Consumes one width per call. Any width other than 4, 6 or 8 (including 5 and 7, whose cases
    ''' are empty) ends at a full-width panel.
    ''' </summary>
    Public Function NextContainer() As Object
        If dbContainerQueue.Count = 0 Then ResetQueue()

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
            Case Else
                Return New dbSortablePanelFullWidth
        End Select
        Return New dbSortablePanelFullWidth
    End Function
    ''' <summary>
    ''' Picks the panel type directly and leaves the container queue untouched, so the automatic
    ''' sequence does not advance.
    ''' </summary>
    Public Function NextContainer(Type As dbPanelType) As Object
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
    ''' Dequeues the next chart kind and binds Dt to a matching d3 object. For Template1, successive
    ''' calls give a bar chart, then a line chart, then a pie chart.
    ''' </summary>
    Public Function GetChartObject(Dt As DataTable) As Object
        ' The queue is shared with GetChartObjectAdv, so mixing the two calls moves through one
        ' common sequence.
        If dbChartQueue.Count = 0 Then ResetChartQueue()

        Select Case dbChartQueue.Dequeue
            Case dbChartType.AreaChart

                ' An area chart is a line chart with the area flag set.
                Dim c As New d3LineChart
                c.UseAsAreaChart = True
                c.DataSource = Dt
                Return c
            Case dbChartType.BarChart
                Dim c As New d3BarChart
                c.DataSource = Dt
                Return c
            Case dbChartType.Donought
                Dim c As New d3PieChart
                c.PlotAsDonought = True
                c.DataSource = Dt
                Return c
            Case dbChartType.LineChart

                Dim c As New d3LineChart
                c.DataSource = Dt
                Return c
            ' Built exactly like LineChart; nothing here sets up several series.
            Case dbChartType.MultiSeriesLineChart

                Dim c As New d3LineChart
                c.DataSource = Dt
                Return c
            Case dbChartType.PieChart
                Dim c As New d3PieChart
                c.PlotAsDonought = False
                c.DataSource = Dt
                Return c
            Case dbChartType.Table
                ' The table is returned without Dt bound to it.
                Dim t As New dbTable
                Return t
            Case Else
                Return New d3BarChart
        End Select
    End Function
    ''' <summary>
    ''' Same queue and order as GetChartObject, but most kinds become a dbChart with ChartType set.
    ''' PieChart still yields a d3PieChart, and Table a dbTable without data.
    ''' </summary>
    Public Function GetChartObjectAdv(Dt As DataTable) As Object
        If dbChartQueue.Count = 0 Then ResetChartQueue()

        Select Case dbChartQueue.Dequeue
            Case dbChartType.AreaChart
                Dim c As New dbChart
                c.ChartType = dbChartBase.dbChartType.AreaChart
                c.UseAsAreaChart = True
                c.DataSource = Dt
                Return c
            Case dbChartType.BarChart
                Dim c As New dbChart
                c.ChartType = dbChartBase.dbChartType.BarChart
                c.DataSource = Dt
                Return c
            Case dbChartType.Donought
                Dim c As New dbChart
                c.ChartType = dbChartBase.dbChartType.Pie
                c.PlotAsDonought = True
                c.DataSource = Dt
                Return c
            Case dbChartType.LineChart
                Dim c As New dbChart
                c.ChartType = dbChartBase.dbChartType.LineChart
                c.DataSource = Dt
                Return c
            Case dbChartType.MultiSeriesLineChart
                Dim c As New dbChart
                c.ChartType = dbChartBase.dbChartType.LineChart
                c.DataSource = Dt
                Return c
            Case dbChartType.PieChart
                Dim c As New d3PieChart
                c.PlotAsDonought = False
                c.DataSource = Dt
                Return c
            Case dbChartType.Table
                Dim t As New dbTable
                Return t
            Case Else
                Dim c As New dbChart
                c.ChartType = dbChartBase.dbChartType.BarChart
        End Select
        Return Nothing
    End Function

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' No resources are held, so disposing only records that it happened.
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
#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

#End Region

End Class
