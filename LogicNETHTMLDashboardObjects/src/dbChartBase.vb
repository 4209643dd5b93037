' Defines the shared base for dashboard chart objects and the root base class for every dashboard
' object, and adds further icon entries to dbIcons.Web. A chart keeps its own settings, but
' several display settings (pie labels, grid lines, label intersect action, style, table style)
' are read from a linked BaseChart when one is set, so child charts follow their base chart. That
' link, and the label, series and value column names, live on a ClasChartDataConsolidator that the
' constructor creates, so every setter that forwards to it works from the start. dbObjectBase
' holds the rendered output (Script, HTML, FunctionCall) and finds its dashboard page by walking
' up the Parent chain.
Imports System.ComponentModel
Imports System.Data
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Web.Script.Serialization
Imports System.Xml.Serialization

Partial Public Class dbIcons

    Partial Public Class Web

        ''' <summary>
        ''' These shared icon properties have no initializer, so each stays Nothing until something
        ''' assigns it.
        ''' </summary>
        Public Shared Property wheelchair As dbIconInfo

        Public Shared Property wheelchair_alt As dbIconInfo

        Public Shared Property wifi As dbIconInfo

        Public Shared Property window_close As dbIconInfo

        Public Shared Property window_close_o As dbIconInfo

        Public Shared Property window_maximize As dbIconInfo

        Public Shared Property window_minimize As dbIconInfo

        Public Shared Property window_restore As dbIconInfo

        Public Shared Property wrench As dbIconInfo

    End Class

End Class

''' <summary>
''' XmlInclude lets XmlSerializer write and read dbChart and dbStatsLabel instances wherever the
''' declared type is dbChartBase.
''' </summary>
<XmlInclude(GetType(dbChart))>
<XmlInclude(GetType(dbStatsLabel))>
<Serializable()>
Public MustInherit Class dbChartBase
    Inherits dbObjectBase
    ''' <summary>
    ''' The constructor creates this object, and the BaseChart link and the column mappings live on
    ''' it. The field setters and BaseChart would fail if it were Nothing.
    ''' </summary>
    Protected Consolidator As ClasChartDataConsolidator 'Because DataSource is common for other childs, manage its consolidation from here

#Region "Root Property Definitions"

    ''' <summary>
    ''' The chart kinds from Column to polar are numbered 0 to 23 in order. The non-chart kinds
    ''' start at 999. Each alias shares a value with another member (DrillDownChart = 999, Flat =
    ''' funnel = 8), so code that compares values cannot tell an alias from its target.
    ''' </summary>
    Public Enum dbChartType
        Column
        Line
        Area
        Pie
        bar
        doughnut
        SemiPie
        pyramid
        funnel
        bubble
        scatter
        stackingColumn
        stackingBar
        stepline
        spline
        stepArea
        splineArea
        stackingArea
        stackingArea100
        stackingSplineArea
        stackingSplineArea100
        hiloopenclose
        candle
        polar
        '---------
        PivotChart = 999
        Label = 1000
        Table = 1001
        sparkline = 1002
        grid = 1003
        Auto = 9999
        DrillDownChart = PivotChart
        Flat = funnel
        AreaChart = Area
        BarChart = bar
        PieChart = Pie
        LineChart = Line
    End Enum

    Public Enum dbPivotChartType
        Column
        StackingColumn
        Bar
        StackingBar
        Line
        StepLine
        Spline
        Area
        StepArea
        SplineArea
        StackingArea
        Pie
        Doughnut
        Pyramid
        Funnel
        Scatter
        Bubble
    End Enum

    ''' <summary>
    ''' Left, Right and Top are aliases with the same values as LeftCenter, RightCenter and
    ''' TopCenter, so they behave the same in any comparison.
    ''' </summary>
    Public Enum enumLegendPosition
        None
        LeftTop
        LeftCenter
        LeftBottom
        TopLeft
        TopCenter
        TopRight
        RightTop
        RightCenter
        RightBottom
        BottomLeft
        BottomCenter
        BottomRight
        Auto
        Left = LeftCenter
        Right = RightCenter
        Top = TopCenter
    End Enum


    ''' <summary>
    ''' There is no initializer, so a new chart starts as Column, the zero value.
    ''' </summary>
    Public Property ChartType As dbChartType
    Public Property PivotChartType As dbPivotChartType = dbPivotChartType.Pie
    Public Property LegendPosition As enumLegendPosition = enumLegendPosition.None
    Public Property DataSource As DataTable

    ''' <summary>
    ''' This setter and the next two have no getter and pass the value straight to the consolidator.
    ''' The mapping cannot be read back here, and XmlSerializer skips properties that have no
    ''' getter.
    ''' </summary>
    Public WriteOnly Property LabelField As String
        Set(value As String)
            Consolidator.LabelCol = value
        End Set
    End Property

    Public WriteOnly Property SeriesField As String
        Set(value As String)
            Consolidator.SeriesCol = value
        End Set
    End Property

    Public WriteOnly Property ValueFields As String
        Set(value As String)
            Consolidator.ValueCols = value
        End Set
    End Property

    Public Property LabelRotation As Integer = 0
    Public Property UseAsAreaChart As Boolean
    Public Property FrozenRowHeader As Boolean
    Public Property FrozenColHeader As Boolean
    Public Property AllowFiltering As Boolean
    Public Property ColumnResizing As Boolean
    Public Property EnableToolTip As Boolean
    Public Property HideRowGrandTotal As Boolean
    Public Property HideColGrandTotal As Boolean
    Public Property GroupByDateInPivotTable As Boolean
    Public Property PivotTheme As String
    Public Property PivotAppearence As String
    Public Property Enable3D As Boolean = False
    Public Property EnableZooming As Boolean = True
    Public Property EnableCrossHair As Boolean = True
    Public Property ChartTitle As String = ""
    Public Property Sort As String
    Public Property PlotAsDonought As Boolean
    Public Property ShowLabelsAsPercent As Boolean = True
    Public Property RecordsToFetch As Integer = 0
    Public Property ChartTheme As String
    Public Property SparkChartStyling As String = ""

    ''' <summary>
    ''' This is the backing value for ShowPieLabels. It is used directly only on a base chart, or on
    ''' a chart with no BaseChart.
    ''' </summary>
    Dim _ShowPieLabels As Boolean = False
    ''' <summary>
    ''' Precedence is: a base chart uses its own value, otherwise the linked BaseChart's value,
    ''' otherwise its own. Example: a child set to True whose BaseChart holds False returns False.
    ''' The setter still stores True, and that value shows only if the link is removed.
    ''' </summary>
    Public Property ShowPieLabels As Boolean
        Get
            If IsBaseChart Then Return _ShowPieLabels
            If BaseChart IsNot Nothing Then
                Return BaseChart.ShowPieLabels
            End If
            Return _ShowPieLabels
        End Get
        Set(value As Boolean)
            _ShowPieLabels = value

        End Set
    End Property

    Dim _ShowMajorGridLinesXAxis As Boolean

    ''' <summary>
    ''' Resolved the same way as ShowPieLabels: a child with a BaseChart reports the base chart's
    ''' value and ignores its own.
    ''' </summary>
    Public Property ShowMajorGridLinesXAxis As Boolean
        Get
            If IsBaseChart Then Return _ShowMajorGridLinesXAxis
            If BaseChart IsNot Nothing Then
                Return BaseChart.ShowMajorGridLinesXAxis
            End If
            Return _ShowMajorGridLinesXAxis
        End Get
        Set(value As Boolean)
            _ShowMajorGridLinesXAxis = value

        End Set
    End Property

    Dim _ShowMajorGridLinesYAxis As Boolean

    ''' <summary>
    ''' Same precedence as the X-axis setting: the base chart's value wins whenever a BaseChart is
    ''' linked.
    ''' </summary>
    Public Property ShowMajorGridLinesYAxis As Boolean
        Get
            If IsBaseChart Then Return _ShowMajorGridLinesYAxis
            If BaseChart IsNot Nothing Then
                Return BaseChart.ShowMajorGridLinesYAxis
            End If
            Return _ShowMajorGridLinesYAxis
        End Get
        Set(value As Boolean)
            _ShowMajorGridLinesYAxis = value

        End Set
    End Property

    Dim _ShowMinorGridLinesXAxis As Boolean

    ''' <summary>
    ''' Same base-chart-first precedence as the major grid line settings.
    ''' </summary>
    Public Property ShowMinorGridLinesXAxis As Boolean
        Get
            If IsBaseChart Then Return _ShowMinorGridLinesXAxis
            If BaseChart IsNot Nothing Then
                Return BaseChart.ShowMinorGridLinesXAxis
            End If
            Return _ShowMinorGridLinesXAxis
        End Get
        Set(value As Boolean)
            _ShowMinorGridLinesXAxis = value

        End Set
    End Property

    Dim _ShowMinorGridLinesYAxis As Boolean

    ''' <summary>
    ''' Same base-chart-first precedence as the other grid line settings.
    ''' </summary>
    Public Property ShowMinorGridLinesYAxis As Boolean
        Get
            If IsBaseChart Then Return _ShowMinorGridLinesYAxis
            If BaseChart IsNot Nothing Then
                Return BaseChart.ShowMinorGridLinesYAxis
            End If
            Return _ShowMinorGridLinesYAxis
        End Get
        Set(value As Boolean)
            _ShowMinorGridLinesYAxis = value

        End Set
    End Property

    ''' <summary>
    ''' The default is "none". A child linked to a BaseChart reports the base chart's value, not
    ''' this one.
    ''' </summary>
    Dim _LabelIntersectAction As String = "none"
    ''' <summary>
    ''' Possible values are: none, stack, rotate
    ''' </summary>
    Public Property LabelIntersectAction As String
        Get
            If IsBaseChart Then Return _LabelIntersectAction
            If BaseChart IsNot Nothing Then
                Return BaseChart.LabelIntersectAction
            End If
            Return _LabelIntersectAction
        End Get
        Set(value As String)
            _LabelIntersectAction = value

        End Set
    End Property

    Public Property GridAllowPaging As Boolean = True
    Public Property GridAllowSorting As Boolean = False
    Public Property GridAllowGrouping As Boolean = False
    Public Property GridAllowFiltering As Boolean = False
    Public Property GridAllowReordering As Boolean = False
    Public Property GridShowToolbar As Boolean = False
    Public Property GridPageSize As Integer = 8


    ''' <summary>
    ''' Read-only from outside. _ID is Friend, so only code in this assembly assigns it.
    ''' </summary>
    Public ReadOnly Property ID As String
        Get
            Return _ID
        End Get
    End Property

    Friend _ID As String

    ''' <summary>
    ''' Example: _ID "sales" gives "sales_tooltip". If _ID is Nothing, &amp; treats it as empty and
    ''' the result is "_tooltip".
    ''' </summary>
    Public ReadOnly Property tooltipID As String
        Get
            Return _ID & "_tooltip"
        End Get
    End Property

    ''' <summary>
    ''' Example: _ID "sales" gives "handlesales", a name built by putting the ID after "handle".
    ''' </summary>
    Public ReadOnly Property functionID As String
        Get
            Return "handle" & _ID
        End Get
    End Property

#End Region

#Region "Child Property Definitions"
    '------------------------------------ 
    '---- Internal properties shared across all charts
    '------------------------------------ 
    Public Overrides Sub Build()
    End Sub

    ''' <summary>
    ''' A new chart is not a base chart. The consolidator must be created here, before any of the
    ''' field setters or BaseChart can be used.
    ''' </summary>
    Public Sub New()
        IsBaseChart = False
        Consolidator = New ClasChartDataConsolidator(Nothing)
    End Sub

    Public Property ShowLegend As Boolean = True
    Public Property ShowLabel As Boolean = True

    ''' <summary>
    ''' The link is stored on the consolidator, not on this object, so it is read and written
    ''' through the same instance as the column mappings.
    ''' </summary>
    Friend Property BaseChart As dbChart
        Get
            Return Consolidator.BaseChart
        End Get
        Set(value As dbChart)
            Consolidator.BaseChart = value
        End Set
    End Property

    Public Property ChartBackground As String
    Public Property ChartHeight As enumChartHeight = enumChartHeight.Medium
    Private _Style As ChartStyles
    Private _TableStyle As TableStyleSettings


    ''' <summary>
    ''' This reads BaseChart.ChartHeight, not this chart's own ChartHeight, so BaseChart must be set
    ''' before it is read. Case Else maps any value outside the enum, such as an integer cast, to
    ''' "height-sm".
    ''' </summary>
    Protected ReadOnly Property ChartHeightStyle As String
        Get
            Select Case BaseChart.ChartHeight
                Case enumChartHeight.Extra_Small
                    Return "height-xs"
                Case enumChartHeight.Small
                    Return "height-sm"
                Case enumChartHeight.Medium
                    Return "height-md"
                Case enumChartHeight.Large
                    Return "height-lg"
                Case enumChartHeight.ExtraLarge
                    Return "height-xl"
                Case Else
                    Return "height-sm"
            End Select

        End Get
    End Property

    ''' <summary>
    ''' If a style is set directly, it is returned. Otherwise a linked BaseChart's style is used,
    ''' then the page's DefaultChartStyle, and if both are Nothing the result is Nothing and nothing
    ''' is cached. With no BaseChart, a non-base chart creates and caches a new ChartStyles, while a
    ''' base chart returns Nothing.
    ''' </summary>
    Public Overloads Property Style As ChartStyles
        Get
            If _Style Is Nothing Then
                If BaseChart IsNot Nothing Then
                    If BaseChart.Style IsNot Nothing Then Return BaseChart.Style
                    If DashboardPage IsNot Nothing AndAlso DashboardPage.DefaultChartStyle IsNot Nothing Then Return DashboardPage.DefaultChartStyle
                Else
                    If Not IsBaseChart Then _Style = New ChartStyles()
                End If
            End If
            Return _Style
        End Get
        Set(value As ChartStyles)
            _Style = value
        End Set
    End Property


    ''' <summary>
    ''' Follows the same fallback order as Style: own value, then the BaseChart's table style, then
    ''' the page's DefaultTableStyle, then a new TableStyleSettings that is cached only on an
    ''' unlinked non-base chart.
    ''' </summary>
    Public Overloads Property TableStyle As TableStyleSettings
        Get
            If _TableStyle Is Nothing Then
                If BaseChart IsNot Nothing Then
                    If BaseChart.TableStyle IsNot Nothing Then Return BaseChart.TableStyle
                    If DashboardPage IsNot Nothing AndAlso DashboardPage.DefaultTableStyle IsNot Nothing Then Return DashboardPage.DefaultTableStyle
                Else
                    If Not IsBaseChart Then _TableStyle = New TableStyleSettings()
                End If
            End If
            Return _TableStyle
        End Get
        Set(value As TableStyleSettings)
            _TableStyle = value
        End Set
    End Property


    ''' <summary>
    ''' This flag decides whether the inherited getters above use the chart's own backing values
    ''' first.
    ''' </summary>
    Public Property IsBaseChart As Boolean




    ''' <summary>
    ''' These are the values behind ChartHeight. ChartHeightStyle turns each one into a CSS class
    ''' name.
    ''' </summary>
    Public Enum enumChartHeight
        Extra_Small
        Small
        Medium
        Large
        ExtraLarge
    End Enum
#End Region

End Class

<Serializable()>
Public MustInherit Class dbObjectBase

    Public Property Name As String
    Public Property Script As String       'JavaScipt that renders the chart
    ''' <summary>
    ''' The comparer ignores case, so "App.js" and "app.js" count as the same entry, and Add returns
    ''' False for the second one.
    ''' </summary>
    Public Property LstJSFiles As HashSet(Of String) = New HashSet(Of String)(StringComparer.CurrentCultureIgnoreCase) 'Only add a js file once (case insensitive)
    Public Property FunctionCall As String       'Function call (within Document ready handler) for rendering this object. NOTE: dashboard class will group all such lines into a single handler
    Public Property HTML As String

    Public Property ErrorMessage As String

    ''' <summary>
    ''' When this is set, DashboardPage is taken from the parent instead of this object.
    ''' </summary>
    Public Property Parent As dbObjectBase

    Private _DashboardPage As dbPageBase

    ''' <summary>
    ''' The getter walks up Parent recursively to the root object. Only the root's own field is ever
    ''' used, and the root creates and caches a new dbPageBase the first time the value is found to
    ''' be Nothing. A value set on an object that has a Parent is stored but not returned.
    ''' </summary>
    Public Property DashboardPage As dbPageBase
        Get
            If Parent IsNot Nothing Then Return Parent.DashboardPage
            If _DashboardPage Is Nothing Then _DashboardPage = New dbPageBase()
            Return _DashboardPage
        End Get
        Set(value As dbPageBase)
            _DashboardPage = value
        End Set
    End Property

    ''' <summary>
    ''' Each derived object fills in its output properties here. dbChartBase overrides this with an
    ''' empty body.
    ''' </summary>
    Public MustOverride Sub Build()

    Public Property InternalName As String
    Public Property info As String

End Class
