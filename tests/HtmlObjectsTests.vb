Imports Logic.NET.HTMLDashboardObjects
Imports Xunit

Public Class HtmlObjectsTests

    <Fact>
    Public Sub PageWithChartNamesSeriesAndValuesFromTheTable()
        Dim Dt As New DataTable("data")
        Dt.Columns.Add("Region", GetType(String))
        Dt.Columns.Add("Amount", GetType(Decimal))
        Dt.Rows.Add("North", 120.5D)
        Dt.Rows.Add("South", 80D)
        Dt.Rows.Add("North", 30D)

        ' The column chart takes x from Region and y from Amount.
        Dim Chart As New dbChart With {.ChartType = dbChartBase.dbChartType.Column, .xAxisFieldName = "Region", .yAxisFieldName = "Amount", .DataSource = Dt}
        Using Page As New dbPage
            Page.Header = "Sales"
            Page.Add(Chart)
            ' A sparkline with no axis fields set; it is expected to render with type line.
            Page.Add(New dbChart With {.ChartType = dbChartBase.dbChartType.sparkline, .DataSource = Dt})
            Dim Html As String = Page.Build("file:///opt/dbscripts", "")
            Assert.Contains("ejChart", Html)
            Assert.Contains("name: 'Amount'", Html)
            ' Rows that share an x value are summed: North is 120.5 + 30 = 150.5.
            Assert.Contains("{x: ""North"", y:150.5}", Html)
            Assert.Contains("{x: ""South"", y:80}", Html)
            Assert.Contains("file:///opt/dbscripts/16.1.0.37/js/web/ej.web.all.min.js", Html)
            Assert.Contains("type:""line"",", Html)
        End Using
        ' A page of the plain template lists its script files.
        Using Page As New dbPage With {.IsSyncfusion = False}
            ' This base path ends with a slash, yet only one slash is expected before Content.
            Assert.Contains("file:///opt/dbscripts/Content/assets/js/apps.min.js", Page.Build("file:///opt/dbscripts/", ""))
        End Using
        ' A tab page that was disposed is an empty tab.
        Using Page As New dbPage, Tab As New dbPage
            Tab.Dispose()
            Page.AddPageInTab(Tab)
            ' The page still emits the tab setup with the disposed tab in it.
            Assert.Contains("$(""#tab"").ejTab();", Page.Build("file:///opt/dbscripts", ""))
        End Using
    End Sub

End Class
