' Describes the Calendar_Period_Mst date table to the report framework. The constructor passes the
' table name, alias and query builder to ReportTableInfo and then creates a ReportFieldInfo for
' each of its fifteen columns. DateOfYear is typed Date, the name columns are String, and the rest
' are Integer. Report code picks columns through these properties.
Imports System
Imports Logic.NET.Reports.FrameworkBase


Public Class Calendar_Period_Mst
    Inherits ReportTableInfo

    Public Sub New(ByVal TableAlias As String, ByVal QueryBuilder As ReportQueryBuilder)
        MyBase.New("Calendar_Period_Mst", TableAlias, QueryBuilder)
        DateOfYear = New ReportFieldInfo(Me, "DateOfYear", GetType(Date))
        DayOfMonth = New ReportFieldInfo(Me, "DayOfMonth", GetType(Integer))
        DayOfYear = New ReportFieldInfo(Me, "DayOfYear", GetType(Integer))
        WeekOfYear = New ReportFieldInfo(Me, "WeekOfYear", GetType(Integer))
        ' Inside this class the unqualified name DayOfWeek resolves to this property rather than
        ' the System.DayOfWeek enumeration, so code added here must qualify the enum.
        DayOfWeek = New ReportFieldInfo(Me, "DayOfWeek", GetType(Integer))
        DayOfWeekName = New ReportFieldInfo(Me, "DayOfWeekName", GetType(String))
        MonthOfYear = New ReportFieldInfo(Me, "MonthOfYear", GetType(Integer))
        MonthOfYearName = New ReportFieldInfo(Me, "MonthOfYearName", GetType(String))
        ' The financial-year fields are separate columns from their calendar counterparts; this
        ' class only maps them and derives none of them from DateOfYear.
        FinYearMonth = New ReportFieldInfo(Me, "FinYearMonth", GetType(Integer))
        QuarterOfYear = New ReportFieldInfo(Me, "QuarterOfYear", GetType(Integer))
        QuarterOfYearName = New ReportFieldInfo(Me, "QuarterOfYearName", GetType(String))
        QuarterOfFinYear = New ReportFieldInfo(Me, "QuarterOfFinYear", GetType(Integer))
        QuarterOfFinYearName = New ReportFieldInfo(Me, "QuarterOfFinYearName", GetType(String))
        CalendarYear = New ReportFieldInfo(Me, "CalendarYear", GetType(Integer))
        FinancialYear = New ReportFieldInfo(Me, "FinancialYear", GetType(Integer))
    End Sub

    Public Property DateOfYear() As ReportFieldInfo

    Public Property DayOfMonth() As ReportFieldInfo

    Public Property DayOfYear() As ReportFieldInfo

    Public Property WeekOfYear() As ReportFieldInfo

    Public Property DayOfWeek() As ReportFieldInfo

    Public Property DayOfWeekName() As ReportFieldInfo

    Public Property MonthOfYear() As ReportFieldInfo

    Public Property MonthOfYearName() As ReportFieldInfo

    Public Property FinYearMonth() As ReportFieldInfo

    Public Property QuarterOfYear() As ReportFieldInfo

    Public Property QuarterOfYearName() As ReportFieldInfo

    Public Property QuarterOfFinYear() As ReportFieldInfo

    Public Property QuarterOfFinYearName() As ReportFieldInfo

    Public Property CalendarYear() As ReportFieldInfo

    Public Property FinancialYear() As ReportFieldInfo

End Class
