''' <summary>
''' Abstract base for report data-access classes. It keeps the global object passed to its
''' constructor for subclasses to use. Each subclass must supply Build, which returns a query
''' manager and takes an optional record count. It also offers a lookup of financial years from the
''' FinYearList table.
''' </summary>
Public MustInherit Class ClassDataAccessBase

    Protected ClsGlobalBase As LogicCommDll.ClassGlobalBase

    Public MustOverride Function Build(Optional ByVal RecordsToFetch As Integer = 0) As LogicADONET.LogicADOQueryManager

    Public Sub New(ByVal ClsGlobalBase As LogicCommDll.ClassGlobalBase)
        Me.ClsGlobalBase = ClsGlobalBase
    End Sub


    Public Function GetFinYearsFromDateRange(ByVal StartDate As Date, ByVal EndDate As Date) As List(Of FinYearInfo)

        Dim Query As String = ""
        If ClsGlobalBase.ClsLogicGlobal.PropLogicDB.IsADODBConnection Then
            ' A year matches when it ends on or after StartDate and starts on or before EndDate,
            ' so any overlap counts. Style 103 reads the dd/MM/yyyy text as day first.
            Query = "SELECT * FROM FinYearList WHERE Deleted = 0 AND Date_2 >= Convert(SmallDateTime,'" & Format(StartDate, "dd/MM/yyyy") & "',103) " & _
                " AND Date_1 <= Convert(SmallDateTime,'" & Format(EndDate, "dd/MM/yyyy") & "',103) ORDER By Date_1 Desc "
        Else
            Query = "SELECT * FROM FinYearList WHERE Deleted = False AND Date_2 >= CDATE('" & Format(StartDate, "dd/MM/yyyy") & "') " & _
                " AND Date_1 <= CDATE('" & Format(EndDate, "dd/MM/yyyy") & "') ORDER By Date_1 Desc "
        End If

        Dim FinYears As DataTable = ClsGlobalBase.ClsLogicGlobal.PropLogicDB.ExecuteQuery(Query)
        Dim Result As New List(Of FinYearInfo)

        For Each Row In FinYears.Rows
            Dim FinYear As New FinYearInfo
            FinYear.StartDate = Row("Date_1")
            FinYear.EndTate = Row("Date_2")
            FinYear.FinYear = Row("Fin_Year")
            Result.Add(FinYear)
        Next
        Return Result
    End Function

End Class
