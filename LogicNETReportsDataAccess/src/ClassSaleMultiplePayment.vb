' Builds and runs a sales report query that totals sale amounts per payment mode, optionally per
' branch and within a date range. Build fills the shared Builder with one part at a time, compiles
' it for the chosen financial year or years, appends it to the first part with UnionAll and clears
' Builder before the next part. Sales whose header MPM_Code is 0 are summed from the header net
' amount by pay_mode code, while the others are summed from per-mode columns of joined SLM rows or
' card detail rows. The ExecuteQuery and page-count methods each call Build afresh.
Imports Logic.NET.LogicCommDll
Imports Logic.NET.Win.Base

Public Class ClassSaleMultiplePayment
    Inherits ClassDataAccessBase
    Implements IDisposable

    ''' <summary>
    ''' NONE is set to -1, so All takes 0 and the listed modes follow from 1 upwards.
    ''' </summary>
    Public Enum Payment_Modes
        NONE = -1
        All
        CASH
        CHEQUE
        CREDITCARD
        WALLET
    End Enum

    ''' <summary>
    ''' Build only tests Period &gt;= 0, so every value except None runs the per-mode union; a new
    ''' object holds Daily (0), the enum default, until Period is set.
    ''' </summary>
    Enum PeriodAs
        None = -1
        Daily
        Weekly
        Monthly
        Quaterly
        Yearly
    End Enum


    ''' <summary>
    ''' Table aliases created by Initialize, each bound to Builder, so the part methods can add them
    ''' as tables and use their fields in joins, filters and selections.
    ''' </summary>
    Public Property HD As Sl_Head
    Public Property BM As Branch_Mst
    Public Property SCD As Sl_CC_Det
    Public Property CNM As CC_No_Mst
    Public Property IMH As It_Mst_Hd
    Public Property SLM As SL_MPM
    Public Property SM As Setup_Masters
    Public Property CPM As Calendar_Period_Mst

    ''' <summary>
    ''' Shared by every part method; Build clears it between parts, so its contents describe only
    ''' one part at a time.
    ''' </summary>
    Public Property Builder As New ReportQueryBuilder()
    Public Property TempBuilder As New ReportQueryBuilder()

    Public Property CardCode As Long
    Public Property ShowCreditAmount As Boolean
    Public Property DisplayCardType As Boolean
    Public Property DisplayBranches As Boolean
    ''' <summary>
    ''' -1 means no branch filter; any other value keeps only that branch, and only when
    ''' DisplayBranches is on.
    ''' </summary>
    Public Property BranchCode As Long
    ''' <summary>
    ''' When true, each part filters CPM.DateOfYear between PropStartDate and PropEndDate, and Build
    ''' compiles against a financial-year list taken from that range instead of PropFinYear.
    ''' </summary>
    Public Property UseDateFilter As Boolean
    Public Property PaymentMode As Payment_Modes
    Public Property Period As PeriodAs
    ''' <summary>
    ''' Financial year used when UseDateFilter is off; the constructor fills it from the session's
    ''' year if it is still Nothing.
    ''' </summary>
    Public Property PropFinYear As String
    Public Property PropStartDate As Date
    Public Property PropEndDate As Date


    ''' <summary>
    ''' Q accumulates the combined query; TempQ holds each further part before it is unioned into Q.
    ''' </summary>
    Private Q As LogicADONET.LogicADOQueryManager = Nothing
    Private TempQ As LogicADONET.LogicADOQueryManager = Nothing

    ''' <summary>
    ''' Initialize must run first so the aliases exist before any part method uses them. PropFinYear
    ''' is Nothing on a new object, so it falls back to the global financial year here.
    ''' </summary>
    Public Sub New(ByVal ClsGlobalBase As Logic.NET.LogicCommDll.ClassGlobalBase)
        MyBase.New(ClsGlobalBase)
        Initialize()
        GetFinYears()
        If PropFinYear Is Nothing Then PropFinYear = ClsGlobalBase.ClsLogicGlobal.Financial_Year
    End Sub

    ''' <summary>
    ''' Reads the non-deleted rows of FinYearList and returns a copy of the table, separate from the
    ''' data set; any exception is swallowed and Nothing is returned.
    ''' </summary>
    Function GetFinYears() As DataTable
        Dim LDS As New LogicADONET.LogicDataSet
        GetFinYears = Nothing
        Try
            LDS.OpenRecordset("SELECT Fin_Year FROM FinYearList WHERE Deleted = false ", LogicADONET.LogicDataSetOpenType.DataTable, ClsGlobalBase.ClsLogicGlobal.PropLogicDBNET)
            GetFinYears = LDS.DTTable.Copy
        Catch ex As Exception
        Finally
            LDS = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Every alias is tied to Builder, which is why Build clears Builder between parts instead of
    ''' replacing it with a new one.
    ''' </summary>
    Sub Initialize()
        HD = New Sl_Head("HD", Builder)
        SLM = New SL_MPM("SLM", Builder)
        CNM = New CC_No_Mst("CNM", Builder)
        SCD = New Sl_CC_Det("SCD", Builder)
        SM = New Setup_Masters("SM", Builder)
        CPM = New Calendar_Period_Mst("CPM", Builder)
        BM = New Branch_Mst("BM", Builder)
    End Sub

    ''' <summary>
    ''' Rows come out in a fixed order of parts: non-MPM cash, credit and cheque, then MPM cash,
    ''' cheque, gift vouchers, credit and credit card. Labels repeat (for example two 'Cash' parts),
    ''' so a caller wanting one total per mode must add up rows with the same label. RecordsToFetch
    ''' is passed to every part unchanged.
    ''' </summary>
    Public Overrides Function Build(Optional ByVal RecordsToFetch As Integer = Nothing) As LogicADONET.LogicADOQueryManager
        Q = Nothing
        Dim MainBuilder As ReportQueryBuilder = Builder


        ' With Period None the per-mode parts are skipped and whatever the caller has already put
        ' on Builder is built for PropFinYear.
        If Period >= 0 Then
            ' The first part becomes Q directly, and Builder is then cleared so the next part
            ' starts from empty tables, joins and filters.
            GetNoneMPMCashTotal()
            If UseDateFilter Then
                ' The financial-year list is recomputed from PropStartDate and PropEndDate for
                ' each part.
                Dim FinYearList As List(Of FinYearInfo) = GetFinYearsFromDateRange(PropStartDate, PropEndDate)
                Q = MainBuilder.Build(ClsGlobalBase.ClsLogicGlobal.PropLogicDB, FinYearList, RecordsToFetch)
            Else
                Q = MainBuilder.Build(ClsGlobalBase.ClsLogicGlobal.PropLogicDB, PropFinYear, RecordsToFetch)
            End If
            MainBuilder.Clear()

            GetNoneMPMCreditTotal()
            TempQ = Nothing
            If UseDateFilter Then
                Dim FinYearList As List(Of FinYearInfo) = GetFinYearsFromDateRange(PropStartDate, PropEndDate)
                TempQ = MainBuilder.Build(ClsGlobalBase.ClsLogicGlobal.PropLogicDB, FinYearList, RecordsToFetch)
            Else
                TempQ = MainBuilder.Build(ClsGlobalBase.ClsLogicGlobal.PropLogicDB, PropFinYear, RecordsToFetch)
            End If
            ' Every part selects the same columns in the same order (Branch_Name when
            ' DisplayBranches is on, then PaymentMode, then Amount), which UnionAll needs to line
            ' up rows.
            If TempQ IsNot Nothing Then
                Q.UnionAll(TempQ)
                MainBuilder.Clear()
            End If


            GetNoneMPMChequeTotal()
            TempQ = Nothing
            If UseDateFilter Then
                Dim FinYearList As List(Of FinYearInfo) = GetFinYearsFromDateRange(PropStartDate, PropEndDate)
                TempQ = MainBuilder.Build(ClsGlobalBase.ClsLogicGlobal.PropLogicDB, FinYearList, RecordsToFetch)
            Else
                TempQ = MainBuilder.Build(ClsGlobalBase.ClsLogicGlobal.PropLogicDB, PropFinYear, RecordsToFetch)
            End If
            If TempQ IsNot Nothing Then
                Q.UnionAll(TempQ)
                MainBuilder.Clear()
            End If

            GetMPMCashTotal()
            TempQ = Nothing
            If UseDateFilter Then
                Dim FinYearList As List(Of FinYearInfo) = GetFinYearsFromDateRange(PropStartDate, PropEndDate)
                TempQ = MainBuilder.Build(ClsGlobalBase.ClsLogicGlobal.PropLogicDB, FinYearList, RecordsToFetch)
            Else
                TempQ = MainBuilder.Build(ClsGlobalBase.ClsLogicGlobal.PropLogicDB, PropFinYear, RecordsToFetch)
            End If
            If TempQ IsNot Nothing Then
                Q.UnionAll(TempQ)
                MainBuilder.Clear()
            End If

            GetMPMChequeTotal()
            If UseDateFilter Then
                Dim FinYearList As List(Of FinYearInfo) = GetFinYearsFromDateRange(PropStartDate, PropEndDate)
                TempQ = MainBuilder.Build(ClsGlobalBase.ClsLogicGlobal.PropLogicDB, FinYearList, RecordsToFetch)
            Else
                TempQ = MainBuilder.Build(ClsGlobalBase.ClsLogicGlobal.PropLogicDB, PropFinYear, RecordsToFetch)
            End If
            If TempQ IsNot Nothing Then
                Q.UnionAll(TempQ)
                MainBuilder.Clear()
            End If

            GetMPMGiftVouchersTotal()
            If UseDateFilter Then
                Dim FinYearList As List(Of FinYearInfo) = GetFinYearsFromDateRange(PropStartDate, PropEndDate)
                TempQ = MainBuilder.Build(ClsGlobalBase.ClsLogicGlobal.PropLogicDB, FinYearList, RecordsToFetch)
            Else
                TempQ = MainBuilder.Build(ClsGlobalBase.ClsLogicGlobal.PropLogicDB, PropFinYear, RecordsToFetch)
            End If
            If TempQ IsNot Nothing Then
                Q.UnionAll(TempQ)
                MainBuilder.Clear()
            End If

            GetMPMCreditTotal()
            If UseDateFilter Then
                Dim FinYearList As List(Of FinYearInfo) = GetFinYearsFromDateRange(PropStartDate, PropEndDate)
                TempQ = MainBuilder.Build(ClsGlobalBase.ClsLogicGlobal.PropLogicDB, FinYearList, RecordsToFetch)
            Else
                TempQ = MainBuilder.Build(ClsGlobalBase.ClsLogicGlobal.PropLogicDB, PropFinYear, RecordsToFetch)
            End If
            If TempQ IsNot Nothing Then
                Q.UnionAll(TempQ)
                MainBuilder.Clear()
            End If


            GetMPMCreditCardTotal()
            TempQ = Nothing
            If UseDateFilter Then
                Dim FinYearList As List(Of FinYearInfo) = GetFinYearsFromDateRange(PropStartDate, PropEndDate)
                TempQ = MainBuilder.Build(ClsGlobalBase.ClsLogicGlobal.PropLogicDB, FinYearList, RecordsToFetch)
            Else
                TempQ = MainBuilder.Build(ClsGlobalBase.ClsLogicGlobal.PropLogicDB, PropFinYear, RecordsToFetch)
            End If
            If TempQ IsNot Nothing Then
                Q.UnionAll(TempQ)
                MainBuilder.Clear()
            End If
        Else
            Q = MainBuilder.Build(ClsGlobalBase.ClsLogicGlobal.PropLogicDB, PropFinYear, RecordsToFetch)
        End If
        Return Q
    End Function

    Sub SetPeriodandOrderBy()

    End Sub

    ''' <summary>
    ''' Walks from the calendar date to the sale header, its SLM rows, their card detail rows, the
    ''' card number master and finally Setup_Masters, whose Mst_Name becomes the PaymentMode label,
    ''' so card amounts are summed per card type name. Unlike the other MPM parts it keeps headers
    ''' with MPM_Code not equal to 0 rather than greater than 0.
    ''' </summary>
    Sub GetMPMCreditCardTotal()

        With Builder
            .AddTables(CPM, HD, SLM, SM, SCD, CNM)
            .Join(CPM.DateOfYear, HD.Vouch_Date)
            .Join(HD.Vouch_Code, SLM.Vouch_Code)
            .Join(SLM.Code, SCD.MPM_Code)
            .Join(SCD.CC_No_Code, CNM.CC_No_Code)
            .Join(SM.Code, CNM.CC_Code)
            .AddFilter(HD.MPM_Code, FilterCriteria.NotEquals, "0")
            SetPeriodandOrderBy()

            If UseDateFilter Then
                .AddFilter(CPM.DateOfYear, FilterCriteria.Between, PropStartDate, PropEndDate)
            End If

            ' Branch_Name is selected before PaymentMode in every part, keeping column order equal
            ' across the union.
            If DisplayBranches Then
                .AddTables(BM)
                .Join(BM.Branch_Code, HD.Branch_Code)
                .Select(BM.Branch_Name)
                ' -1 is the all-branches value, so no branch filter is added for it.
                If BranchCode <> -1 Then
                    .AddFilter(BM.Branch_Code, FilterCriteria.Equals, BranchCode)
                End If
            End If

            .Select(SM.Mst_Name, "PaymentMode")
            .Select(Aggregate.Sum, SCD.CC_Amount, "Amount")
        End With
    End Sub

    ''' <summary>
    ''' Sums SLM.Gift_Vouch_Amount for headers with MPM_Code above 0; the label 'Gift Vouchers'
    ''' carries its own single quotes, so it is a constant text column rather than a field name.
    ''' </summary>
    Sub GetMPMGiftVouchersTotal()
        With Builder
            .AddTables(CPM, HD, SLM)
            .Join(CPM.DateOfYear, HD.Vouch_Date)
            .Join(HD.Vouch_Code, SLM.Vouch_Code)
            .AddFilter(HD.MPM_Code, FilterCriteria.GreaterThan, "0")
            SetPeriodandOrderBy()

            If UseDateFilter Then
                .AddFilter(CPM.DateOfYear, FilterCriteria.Between, PropStartDate, PropEndDate)
            End If

            If DisplayBranches Then
                .AddTables(BM)
                .Join(BM.Branch_Code, HD.Branch_Code)
                .Select(BM.Branch_Name)
                If BranchCode <> -1 Then
                    .AddFilter(BM.Branch_Code, FilterCriteria.Equals, BranchCode)
                End If
            End If
            .Select("'Gift Vouchers'", "PaymentMode", "")
            .Select(Aggregate.Sum, SLM.Gift_Vouch_Amount, "Amount")
        End With
    End Sub

    ''' <summary>
    ''' Same shape as the other MPM parts; only the label 'Cheque' and the summed SLM.Cheque_Amount
    ''' differ, so cheque amounts inside multi-mode sales land here and not in
    ''' GetNoneMPMChequeTotal, which is limited to MPM_Code 0.
    ''' </summary>
    Sub GetMPMChequeTotal()
        With Builder
            .AddTables(CPM, HD, SLM)
            .Join(CPM.DateOfYear, HD.Vouch_Date)
            .Join(HD.Vouch_Code, SLM.Vouch_Code)
            .AddFilter(HD.MPM_Code, FilterCriteria.GreaterThan, "0")
            SetPeriodandOrderBy()

            If UseDateFilter Then
                .AddFilter(CPM.DateOfYear, FilterCriteria.Between, PropStartDate, PropEndDate)
            End If

            If DisplayBranches Then
                .AddTables(BM)
                .Join(BM.Branch_Code, HD.Branch_Code)
                .Select(BM.Branch_Name)
                If BranchCode <> -1 Then
                    .AddFilter(BM.Branch_Code, FilterCriteria.Equals, BranchCode)
                End If
            End If

            .Select("'Cheque'", "PaymentMode", "")
            .Select(Aggregate.Sum, SLM.Cheque_Amount, "Amount")
        End With
    End Sub

    ''' <summary>
    ''' Sums SLM.Credit_Amount under 'Credit', the same label GetNoneMPMCreditTotal uses, so the
    ''' union holds two separate Credit parts.
    ''' </summary>
    Sub GetMPMCreditTotal()
        With Builder
            .AddTables(CPM, HD, SLM)
            .Join(CPM.DateOfYear, HD.Vouch_Date)
            .Join(HD.Vouch_Code, SLM.Vouch_Code)
            .AddFilter(HD.MPM_Code, FilterCriteria.GreaterThan, "0")
            SetPeriodandOrderBy()

            If UseDateFilter Then
                .AddFilter(CPM.DateOfYear, FilterCriteria.Between, PropStartDate, PropEndDate)
            End If

            If DisplayBranches Then
                .AddTables(BM)
                .Join(BM.Branch_Code, HD.Branch_Code)
                .Select(BM.Branch_Name)
                If BranchCode <> -1 Then
                    .AddFilter(BM.Branch_Code, FilterCriteria.Equals, BranchCode)
                End If
            End If

            .Select("'Credit'", "PaymentMode", "")
            .Select(Aggregate.Sum, SLM.Credit_Amount, "Amount")
        End With
    End Sub

    ''' <summary>
    ''' Covers sales with MPM_Code 0 whose header pay_mode is CH, summing the header net amount; no
    ''' SLM join is needed because the whole amount belongs to one mode.
    ''' </summary>
    Sub GetNoneMPMCashTotal()
        With Builder
            .AddTables(CPM, HD)
            .Join(CPM.DateOfYear, HD.Vouch_Date)
            ' Sets the builder's financial year directly; only this part and the non-MPM cheque
            ' part do so.
            .FinancialYear = PropFinYear
            .AddFilter(HD.MPM_Code, FilterCriteria.Equals, "0")
            .AddFilter(HD.pay_mode, FilterCriteria.Equals, "CH")
            SetPeriodandOrderBy()

            If UseDateFilter Then
                .AddFilter(CPM.DateOfYear, FilterCriteria.Between, PropStartDate, PropEndDate)
            End If

            If DisplayBranches Then
                .AddTables(BM)
                .Join(BM.Branch_Code, HD.Branch_Code)
                .Select(BM.Branch_Name)
                If BranchCode <> -1 Then
                    .AddFilter(BM.Branch_Code, FilterCriteria.Equals, BranchCode)
                End If
            End If
            .Select("'Cash'", "PaymentMode", "")
            .Select(Aggregate.Sum, HD.net_amt, "Amount")

        End With
    End Sub

    ''' <summary>
    ''' Same as GetNoneMPMCashTotal, but for pay_mode CQ and labelled 'Cheque'.
    ''' </summary>
    Sub GetNoneMPMChequeTotal()
        With Builder
            .AddTables(CPM, HD)
            .Join(CPM.DateOfYear, HD.Vouch_Date)
            .FinancialYear = PropFinYear
            .AddFilter(HD.MPM_Code, FilterCriteria.Equals, "0")
            .AddFilter(HD.pay_mode, FilterCriteria.Equals, "CQ")
            SetPeriodandOrderBy()

            If UseDateFilter Then
                .AddFilter(CPM.DateOfYear, FilterCriteria.Between, PropStartDate, PropEndDate)
            End If

            If DisplayBranches Then
                .AddTables(BM)
                .Join(BM.Branch_Code, HD.Branch_Code)
                .Select(BM.Branch_Name)
                If BranchCode <> -1 Then
                    .AddFilter(BM.Branch_Code, FilterCriteria.Equals, BranchCode)
                End If
            End If
            .Select("'Cheque'", "PaymentMode", "")
            .Select(Aggregate.Sum, HD.net_amt, "Amount")

        End With
    End Sub

    ''' <summary>
    ''' Same as the other non-MPM parts, for pay_mode CR and labelled 'Credit'; unlike the cash and
    ''' cheque variants it leaves Builder.FinancialYear untouched.
    ''' </summary>
    Sub GetNoneMPMCreditTotal()
        With Builder
            .AddTables(CPM, HD)
            .Join(CPM.DateOfYear, HD.Vouch_Date)
            .AddFilter(HD.MPM_Code, FilterCriteria.Equals, "0")
            .AddFilter(HD.pay_mode, FilterCriteria.Equals, "CR")
            SetPeriodandOrderBy()

            If UseDateFilter Then
                .AddFilter(CPM.DateOfYear, FilterCriteria.Between, PropStartDate, PropEndDate)
            End If

            If DisplayBranches Then
                .AddTables(BM)
                .Join(BM.Branch_Code, HD.Branch_Code)
                .Select(BM.Branch_Name)
                If BranchCode <> -1 Then
                    .AddFilter(BM.Branch_Code, FilterCriteria.Equals, BranchCode)
                End If
            End If
            .Select("'Credit'", "PaymentMode", "")
            .Select(Aggregate.Sum, HD.net_amt, "Amount")
        End With
    End Sub

    ''' <summary>
    ''' Sums SLM.Cash_Amount for headers with MPM_Code above 0, the cash share of multi-mode sales.
    ''' </summary>
    Sub GetMPMCashTotal()
        With Builder
            .AddTables(CPM, HD, SLM)
            .Join(CPM.DateOfYear, HD.Vouch_Date)
            .Join(HD.Vouch_Code, SLM.Vouch_Code)
            .AddFilter(HD.MPM_Code, FilterCriteria.GreaterThan, "0")
            SetPeriodandOrderBy()

            If UseDateFilter Then
                .AddFilter(CPM.DateOfYear, FilterCriteria.Between, PropStartDate, PropEndDate)
            End If

            If DisplayBranches Then
                .AddTables(BM)
                .Join(BM.Branch_Code, HD.Branch_Code)
                .Select(BM.Branch_Name)
                If BranchCode <> -1 Then
                    .AddFilter(BM.Branch_Code, FilterCriteria.Equals, BranchCode)
                End If
            End If
            .Select("'Cash'", "PaymentMode", "")
            .Select(Aggregate.Sum, SLM.Cash_Amount, "Amount")
        End With
    End Sub

    ''' <summary>
    ''' Each call rebuilds the full union, so property changes made between calls affect the next
    ''' result.
    ''' </summary>
    Function ExecuteQuery(Optional ByVal RecordsToFetch As Integer = Nothing) As DataTable
        Dim Q As LogicADONET.LogicADOQueryManager = Build(RecordsToFetch)
        Return Q.ExecuteQuery
    End Function

    ''' <summary>
    ''' Page count for PageSize rows per page, taken from a freshly built query; a following paged
    ''' ExecuteQuery builds its own query again.
    ''' </summary>
    Function GetTotalPaages(ByVal PageSize As Integer, Optional ByVal RecordsToFetch As Integer = Nothing) As Integer
        Dim Q As LogicADONET.LogicADOQueryManager = Build(RecordsToFetch)
        Return Q.GetTotalPages(PageSize)
    End Function

    ''' <summary>
    ''' PageSize and PageNumber go to the query manager as given.
    ''' </summary>
    Function ExecuteQuery(ByVal PageSize As Integer, ByVal PageNumber As Integer, Optional ByVal RecordsToFetch As Integer = Nothing) As DataTable
        Dim Q As LogicADONET.LogicADOQueryManager = Build(RecordsToFetch)
        Return Q.ExecuteQuery(PageSize, PageNumber)
    End Function

    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' disposedValue makes every Dispose call after the first do nothing.
        If Not Me.disposedValue Then
            If disposing Then
                IMH = Nothing
                HD = Nothing
                ' After this Builder is Nothing, so Build must not be called on a disposed object.
                If Builder IsNot Nothing Then Builder.Dispose()
                Builder = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
