' Collects widgets and prebuilt page objects and renders them into one HTML string through
' htmlPage. Generate first recomputes the date ranges on Period, then builds each widget and adds
' its output object to htmlPage, and finally asks htmlPage for the markup. Widgets reach the data
' connection and the dates through their ParentDashboard, so Connect should be called before
' Generate. htmlPage is never created by this class and must be assigned by the caller. Period is
' created on first read as a period-to-date week.
Imports Logic.Net.HTMLDashboardObjects
<Serializable()> _
Public Class DashboardBase
    Public Enum DashboardPeriod
        Day
        Week
        Month
        Quarter
        Year
        Custom
    End Enum
    Public Enum PeriodMode
        PeriodToDate
        CalenderPeriod
        FinancialPeriod
    End Enum
    ''' <summary>
    ''' Holds both widgetBase and dbObjectBase items; Generate handles only those two kinds and
    ''' skips anything else without error.
    ''' </summary>
    Public Property Widgets As New List(Of Object)
    Friend ClsGlobalBase As Logic.NET.LogicCommDll.ClassGlobalBase
    ''' <summary>
    ''' The back-reference lets the widget's Build read Period and ClsGlobalBase; AddObject below
    ''' adds objects that are already built and need no parent.
    ''' </summary>
    Public Sub AddWidget(w As widgetBase)
        w.ParentDashboard = Me
        Widgets.Add(w)
    End Sub
    Public Sub AddObject(w As dbObjectBase)
        Widgets.Add(w)
    End Sub
    Public Sub Connect(ClsGlobalBase As Logic.NET.LogicCommDll.ClassGlobalBase)
        Me.ClsGlobalBase = ClsGlobalBase
    End Sub
    Public Overridable Function Generate() As String
        Dim FinalCode As String = ""
        ' Must run before the loop because widgets read StartDate, EndDate and the previous-range
        ' dates while they build.
        UpdatePeriodInfo(Period)
        For Each w As Object In Widgets
            If TypeOf w Is widgetBase Then
                Dim w1 As widgetBase = w
                w1.Build()
                Me.htmlPage.Add(w1.dbObject)
            ElseIf TypeOf w Is dbObjectBase Then
                Me.htmlPage.Add(w)
            End If
        Next
        ' htmlPage must have been assigned before this call, otherwise reading it throws a
        ' NullReferenceException.
        Dim Buffer As String = htmlPage.Generate

        FinalCode = Buffer
        Return FinalCode
    End Function
    ''' <summary>
    ''' Writes the same markup as the parameterless overload, replacing any existing file at that
    ''' path.
    ''' </summary>
    Public Overridable Sub Generate(FileName As String)
        Dim Buffer As String = Generate()
        System.IO.File.WriteAllText(FileName, Buffer)
    End Sub

    Private _Period As PeriodInfo
    Public Class PeriodInfo
        Public Property PeriodType As DashboardPeriod
        Public Property PeriodMode As PeriodMode
        Public Property StartDate As Date?
        Public Property EndDate As Date?
        Public Property PreviousStartDate As Date?
        Public Property PreviousEndDate As Date?
    End Class
    ''' <summary>
    ''' Created lazily, so a dashboard with no assigned period still produces dates: a week ending
    ''' today.
    ''' </summary>
    Public Property Period As PeriodInfo
        Get
            If _Period Is Nothing Then
                _Period = New PeriodInfo
                _Period.PeriodType = DashboardPeriod.Week
                _Period.PeriodMode = DashboardBase.PeriodMode.PeriodToDate
            End If
            Return _Period
        End Get
        Set(value As PeriodInfo)
            _Period = value
        End Set
    End Property
    ''' <summary>
    ''' Excluded from serialization, so a deserialized dashboard has no page until htmlPage is
    ''' assigned again.
    ''' </summary>
    <NonSerialized()> _
    Private _htmlPage As dbPageBase

    Public Property htmlPage As dbPageBase

        Get
            Return _htmlPage
        End Get
        Set(ByVal Value As dbPageBase)
            _htmlPage = Value
        End Set
    End Property

    ''' <summary>
    ''' Every range ends today and includes both end dates, and the previous range has the same
    ''' length and ends the day before the current one starts. The info object is changed in place.
    ''' </summary>
    Public Sub UpdatePeriodInfo(ByVal info As PeriodInfo)
        Select Case info.PeriodMode
            Case DashboardBase.PeriodMode.PeriodToDate
                Select Case info.PeriodType
                    ' A single day: the previous range is just yesterday, with start and end
                    ' equal.
                    Case DashboardPeriod.Day
                        info.StartDate = Today
                        info.EndDate = Today
                        info.PreviousEndDate = info.StartDate.Value.AddDays(-1)
                        info.PreviousStartDate = info.PreviousEndDate


                    ' Seven days inclusive: with today as day D the range is D-6 to D, and the
                    ' previous range is D-13 to D-7.
                    Case DashboardPeriod.Week
                        info.EndDate = Today
                        info.StartDate = Today.AddDays(-6)

                        info.PreviousEndDate = info.StartDate.Value.AddDays(-1)
                        info.PreviousStartDate = info.PreviousEndDate.Value.AddDays(-6)

                    ' Thirty days inclusive (D-29 to D); the previous range is D-59 to D-30.
                    Case DashboardPeriod.Month
                        info.StartDate = Today.AddDays(-29)
                        info.EndDate = Today

                        info.PreviousEndDate = info.StartDate.Value.AddDays(-1)
                        info.PreviousStartDate = info.PreviousEndDate.Value.AddDays(-29)

                    Case DashboardPeriod.Quarter
                        info.StartDate = Today.AddDays(-89)
                        info.EndDate = Today

                        info.PreviousEndDate = info.StartDate.Value.AddDays(-1)
                        info.PreviousStartDate = info.PreviousEndDate.Value.AddDays(-89)

                    ' Subtracting 365 makes a 366-day inclusive range; the previous range is D-731
                    ' to D-366.
                    Case DashboardPeriod.Year
                        info.StartDate = Today.AddDays(-365)
                        info.EndDate = Today
                        info.PreviousEndDate = info.StartDate.Value.AddDays(-1)
                        info.PreviousStartDate = info.PreviousEndDate.Value.AddDays(-365)

                End Select
            ' The Day, Week, Month and Year windows here compute the same rolling ranges as the
            ' period-to-date branch above.
            Case DashboardBase.PeriodMode.CalenderPeriod
                Select Case info.PeriodType
                    Case DashboardPeriod.Day
                        info.StartDate = Today
                        info.EndDate = Today
                        info.PreviousEndDate = info.StartDate.Value.AddDays(-1)
                        info.PreviousStartDate = info.PreviousEndDate
                    Case DashboardPeriod.Week
                        info.StartDate = Today.AddDays(-6)
                        info.EndDate = Today

                        info.PreviousEndDate = info.StartDate.Value.AddDays(-1)
                        info.PreviousStartDate = info.PreviousEndDate.Value.AddDays(-6)

                    Case DashboardPeriod.Month
                        info.StartDate = Today.AddDays(-29)
                        info.EndDate = Today
                        info.PreviousEndDate = info.StartDate.Value.AddDays(-1)
                        info.PreviousStartDate = info.PreviousEndDate.Value.AddDays(-29)

                    Case DashboardPeriod.Quarter
                    Case DashboardPeriod.Year
                        info.StartDate = Today.AddDays(-365)
                        info.EndDate = Today
                        info.PreviousEndDate = info.StartDate.Value.AddDays(-1)
                        info.PreviousStartDate = info.PreviousEndDate.Value.AddDays(-365)

                End Select
            Case DashboardBase.PeriodMode.FinancialPeriod


        End Select
    End Sub
End Class
