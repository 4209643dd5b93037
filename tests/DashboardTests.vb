Imports System.Web.Script.Serialization
Imports Logic.NET.HTMLDashboardObjects
Imports Logic.NET.HTMLDashboards
Imports Xunit

Public Class DashboardTests

    ''' <summary>
    ''' Sums by hand: Qty 2+1+4+3 = 10, Amount 300+150+1200+900 = 2550, North 300+1200 = 1500 and
    ''' Trouser 1200+900 = 2100, which are the figures the first test expects.
    ''' </summary>
    Private Function SalesRows() As DataTable
        Dim Dt As New DataTable
        Dt.Columns.Add("Bill_Date", GetType(Date))
        Dt.Columns.Add("Region", GetType(String))
        Dt.Columns.Add("Item", GetType(String))
        Dt.Columns.Add("Qty", GetType(Integer))
        Dt.Columns.Add("Amount", GetType(Decimal))
        Dt.Rows.Add(#4/1/2026#, "North", "Shirt", 2, 300D)
        Dt.Rows.Add(#4/1/2026#, "South", "Shirt", 1, 150D)
        Dt.Rows.Add(#4/2/2026#, "North", "Trouser", 4, 1200D)
        Dt.Rows.Add(#4/3/2026#, "East", "Trouser", 3, 900D)
        Return Dt
    End Function

    <Fact>
    Public Sub DashboardPageHasATilePerMeasureAndChartsOfTheSums()
        ' Both the generator and the generated page are disposed at the end of the block.
        Using Generator As New LogicDashboard("Sales", "For Period 01/04/2026 To 03/04/2026"), Page As dbPage = Generator.GeneratePage(SalesRows)
            Dim Html As String = Page.Build("file:///opt/logic/dbscripts", "")
            Assert.Contains(">Sales<", Html)
            ' The expected markup includes the newline and the exact indentation between the value
            ' and label divs, so changing the whitespace in Build's output breaks this check.
            Assert.Contains("> 10</div>" & vbLf & "                    <div style=""font-size:   16px;"">Qty</div>", Html)
            Assert.Contains("> 2550</div>" & vbLf & "                    <div style=""font-size:   16px;"">Amount</div>", Html)
            Assert.Contains("ejChart", Html)
            Assert.Contains("{x: ""North"", y:1500}", Html)
            Assert.Contains("{x: ""Trouser"", y:2100}", Html)
        End Using
    End Sub

    <Fact>
    Public Sub PivotPageOverTheSameRows()
        Using Generator As New LogicDashboard("Sales", ""), Page As dbPage = Generator.GeneratePage(SalesRows, True)
            Dim Html As String = Page.Build("file:///opt/logic/dbscripts", "")
            Assert.Contains("ejPivotGrid", Html)
            Assert.Contains("Trouser", Html)
            Assert.Contains("1200", Html)
            ' The pivot page is expected to contain no chart call, while the first test expects
            ' ejChart on the dashboard page built from the same rows.
            Assert.DoesNotContain("ejChart(", Html)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsSurviveTheJsonRoundTrip()
        ' Each setting is given a value that is not its default, so a property lost in the
        ' JavaScriptSerializer round trip fails its own assertion.
        Dim Settings As New LogicDashboard With {.ChartTheme = "gradient-lime", .ChartHeight = dbChartBase.enumChartHeight.Large, .DashboardDateGrouping = "1,2", .DrillDownChartType = 3, .PlotTables = True, .RecordsToFetch = 5}
        Dim Json As New JavaScriptSerializer
        Dim Back As LogicDashboard = Json.Deserialize(Of LogicDashboard)(Json.Serialize(Settings))
        Assert.Equal("gradient-lime", Back.ChartTheme)
        Assert.Equal(dbChartBase.enumChartHeight.Large, Back.ChartHeight)
        Assert.Equal("1,2", Back.DashboardDateGrouping)
        Assert.Equal(3S, Back.DrillDownChartType)
        Assert.True(Back.PlotTables)
        Assert.Equal(5, Back.RecordsToFetch)
    End Sub

    <Fact>
    Public Sub WidgetDashboardSumsTheSalesOfItsPeriod()
        Dim Session = NewSession()
        Dim Db = Session.ClsLogicGlobal.PropLogicDB
        ' Sales are added for today, yesterday and two days back; the assertions take the last
        ' AddSale argument as the amount.
        AddMasters(Db, Today, Today.AddDays(-1), Today.AddDays(-2))
        AddSale(Db, 1, Today, 1, 120)
        AddSale(Db, 2, Today, 1, 80)
        AddSale(Db, 3, Today.AddDays(-1), 1, 150)
        AddSale(Db, 4, Today.AddDays(-2), 1, 999)
        Dim Dashboard As New DashboardBase With {.htmlPage = New dbPage}
        Dashboard.Connect(Session)
        Dashboard.Period.PeriodType = DashboardBase.DashboardPeriod.Day
        Dim Widget As New wNetSalesPOS
        Dashboard.AddWidget(Widget)
        Dashboard.Generate()
        ' Today's two sales give 120+80 = 200, and SubValue is yesterday's 150; the 999 from two
        ' days back is expected in neither value.
        Assert.Equal("200", Widget.dbLablel.MainValue)
        Assert.Equal("150", Widget.dbLablel.SubValue)
        ' The up arrow is expected because today's 200 is above yesterday's 150.
        Assert.Same(dbIcons.Directional.arrow_up, Widget.dbLablel.TrendIcon)
    End Sub

End Class
