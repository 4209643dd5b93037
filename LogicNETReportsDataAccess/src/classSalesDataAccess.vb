' Assembles and runs a sales report query over sales headers, lines, items, packs, groups,
' colours, companies, branches, accounts, calendar dates and lots. The constructor lets Initialize
' create every table object under a fixed alias on the shared Builder, then defaults PropFinYear
' to the global financial year. Callers set the option properties and then call ExecuteQuery or
' GetTotalPaages; each of these calls Build, which reads the current options to add tables, joins
' and filters to Builder and returns a query manager for one or several financial years. Dispose
' releases Builder and clears some table references.
Imports Logic.NET.LogicCommDll
Imports LogicADONET

Public Class ClassSalesDataAccess
    Inherits ClassDataAccessBase
    Implements IDisposable

    Public Enum LotType
        All
        Normal
        Expiry
        Damage
    End Enum

    Public Enum ShowAgent
        BillWise
        ItemWise
    End Enum

    Public Enum PeriodAs
        Daily
        Weekly
        Monthly
        Quaterly
        Yearly
    End Enum

#Region "Properties"
    Public Property IMH As It_Mst_Hd
    Public Property IMN As It_Mst_Names
    Public Property CM As Comp_Mst
    Public Property AB As Agents_Brokers
    Public Property CPM As Calendar_Period_Mst

    Public Property IMD As It_Mst_Det
    Public Property HD As Sl_Head
    Public Property BM As Branch_Mst
    Public Property Txn As Sl_Txn
    Public Property PM As Pack_Mst
    Public Property ACT As Accounts
    Public Property LM As Lot_Mst
    Public Property CMH As Cust_Mst_Hd
    Public Property CMD As Cust_Mst_Det
    Public Property GM As Group_Mst
    Public Property ICM As Item_Color_Mst

    Public Property Builder As New ReportQueryBuilder

    'Variables
    Public Property ShowDataForCurrentBranch As Boolean
    Public Property ShowCancelBillAlso As Boolean
    Public Property ShowCancelItemsAlso As Boolean
    Public Property PropUseLot As Boolean
    Public Property ShowLotAs As LotType
    Public Property ShowAgentAs As ShowAgent
    Public Property UseAgents As Boolean
    Public Property ShowRetailCustomer As Boolean
    Public Property ShowPreviousData As Boolean
    Public Property PropPeriodAs As PeriodAs
    Public Property UseDateFilter As Boolean
    Public Property PropFinYear As String
    Public Property PropStartDate As DateTime
    Public Property PropEndDate As DateTime
#End Region

    Public Sub New(ByVal ClsGlobalBase As ClassGlobalBase)
        MyBase.New(ClsGlobalBase)
        Initialize()

        GetFinYears() 'Retrieves all available financial years in database
        ' PropFinYear is always Nothing at this point, because nothing earlier assigns it, so
        ' every new instance starts with the global financial year.
        If PropFinYear Is Nothing Then PropFinYear = ClsGlobalBase.ClsLogicGlobal.Financial_Year
    End Sub

    ''' <summary>
    ''' Reads the non-deleted rows of FinYearList and returns a copy of them; any exception is
    ''' caught and ignored, and the function then returns Nothing.
    ''' </summary>
    Public Function GetFinYears() As DataTable
        Dim LDS As New LogicADONET.LogicDataSet
        GetFinYears = Nothing
        Try
            LDS.OpenRecordset("SELECT Fin_Year FROM FinYearList WHERE Deleted = false ", LogicDataSetOpenType.FilterOpen, ClsGlobalBase.ClsLogicGlobal.PropLogicDBNET)
            ' Copying keeps the returned table independent of LDS, which is dropped in Finally.
            GetFinYears = LDS.DTTable.Copy
        Catch ex As Exception
        Finally
            LDS = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Every table object is bound to Builder under the alias that Build relies on; calling this
    ''' again replaces them with new instances on the same Builder.
    ''' </summary>
    Public Sub Initialize()
        HD = New Sl_Head("HD", Builder)
        ACT = New Accounts("ACT", Builder)
        CMH = New Cust_Mst_Hd("CMH", Builder)
        AB = New Agents_Brokers("AB", Builder)
        CMD = New Cust_Mst_Det("CMD", Builder)
        CM = New Comp_Mst("CM", Builder)
        BM = New Branch_Mst("BM", Builder)
        CPM = New Calendar_Period_Mst("CPM", Builder)
        Txn = New Sl_Txn("Txn", Builder)
        LM = New Lot_Mst("LM", Builder)
        IMH = New It_Mst_Hd("IMH", Builder)
        IMN = New It_Mst_Names("IMN", Builder)
        IMD = New It_Mst_Det("IMD", Builder)
        PM = New Pack_Mst("PM", Builder)
        GM = New Group_Mst("GM", Builder)
        ICM = New Item_Color_Mst("ICM", Builder)
    End Sub

    Public Overrides Function Build(Optional ByVal RecordsToFetch As Int32 = 0) As LogicADOQueryManager
        With Builder
            ' These core tables and their joins are always added; lots are added next, while
            ' customer and agent tables depend on ShowRetailCustomer and UseAgents.
            .AddTables(HD, ACT, BM, CPM, Txn, IMH, IMN, IMD, PM, GM, ICM, CM)
            .Join(HD.Branch_Code, BM.Branch_Code)
            .Join(HD.act_code, ACT.act_code)
            .Join(IMH.comp_code, CM.comp_code)
            ' Joining the voucher date to the calendar table lets the date filter below work on
            ' CPM.DateOfYear.
            .Join(HD.Vouch_Date, CPM.DateOfYear)
            .Join(IMH.Item_Name_Code, IMN.Item_Name_Code)
            .Join(IMH.item_hd_code, IMD.item_hd_code)
            .Join(IMH.Color_Code, ICM.Color_Code)
            .Join(IMD.pack_code, PM.Pack_code)
            .Join(IMH.group_code, GM.group_code)
            .Join(HD.Vouch_Code, Txn.Vouch_Code)
            .Join(IMD.item_det_code, Txn.Item_Det_Code) 'MainTable
            .AddTables(LM)
            .Join(Txn.lot_code, LM.lot_code)


            If ShowRetailCustomer Then
                .AddTables(CMH, CMD)
                .Join(CMH.Cust_Hd_Code, CMD.Cust_Hd_Code)
                .Join(HD.Member_Code, CMD.Cust_Code)
            End If

            If UseDateFilter Then
                ' PropFinYear is read as two four-digit years, so with "20232024" this gives 1
                ' April 2023 and 31 March 2024; a value shorter than eight characters throws.
                Dim LStartDate As New DateTime(Convert.ToInt32(PropFinYear.Substring(0, 4)), 4, 1)
                Dim LEndDate As New DateTime(Convert.ToInt32(PropFinYear.Substring(4, 4)), 3, 31)
                ' The filter range is taken from PropStartDate and PropEndDate.
                .AddFilter(CPM.DateOfYear, FilterCriteria.Between, PropStartDate, PropEndDate)
            End If

            If UseAgents Then
                .AddTables(AB)
                ' AB is joined to the bill header agent for BillWise and to the line agent for
                ' ItemWise, so the same agent table serves either view.
                Select Case ShowAgentAs
                    Case ShowAgent.BillWise
                        .Join(HD.agent_code, AB.Code)
                    Case ShowAgent.ItemWise
                        .Join(Txn.Agent_Code, AB.Code)
                End Select
            End If


            ''FILTERS
            ''*******

            If Not ShowCancelBillAlso Then .AddFilter(HD.Deleted, FilterCriteria.Equals, False)
            ' Deleted rows are excluded unless the matching flag is set, on bills above and on lines here.
            If Not ShowCancelItemsAlso Then .AddFilter(Txn.Deleted, FilterCriteria.Equals, False)


            ' LotType.All matches no case, so no lot filter is added and every lot type is
            ' returned.
            Select Case ShowLotAs
                Case LotType.Normal : .AddFilter(LM.exp_dmg, FilterCriteria.Equals, "N")
                Case LotType.Expiry : .AddFilter(LM.exp_dmg, FilterCriteria.Equals, "E")
                Case LotType.Damage : .AddFilter(LM.exp_dmg, FilterCriteria.Equals, "D")
            End Select

            If ShowDataForCurrentBranch Then
                .AddFilter(HD.Branch_Code, FilterCriteria.Equals, ClsGlobalBase.ClsLogicGlobal.Cod_BranchCode)
            End If

            'PROCESSING
            Dim LQueryManager As LogicADOQueryManager = Nothing

            ' With the date filter on, the query spans every financial year that
            ' GetFinYearsFromDateRange finds for the range; if it finds none, or the filter is
            ' off, only PropFinYear is queried.
            If UseDateFilter Then
                Dim LLstYears As List(Of FinYearInfo) = GetFinYearsFromDateRange(PropStartDate, PropEndDate)
                If LLstYears.Count > 0 Then
                    LQueryManager = .Build(ClsGlobalBase.ClsLogicGlobal.PropLogicDB, LLstYears, RecordsToFetch)
                Else
                    LQueryManager = .Build(ClsGlobalBase.ClsLogicGlobal.PropLogicDB, PropFinYear, RecordsToFetch)
                End If
            Else
                LQueryManager = .Build(ClsGlobalBase.ClsLogicGlobal.PropLogicDB, PropFinYear, RecordsToFetch)
            End If


            Return LQueryManager
        End With
    End Function

    ''' <summary>
    ''' Each call builds the query afresh from the current options before running it.
    ''' </summary>
    Public Function ExecuteQuery(Optional ByVal RecordsToFetch As Int32 = 0) As DataTable
        Dim LQueryManager As LogicADOQueryManager = Build(RecordsToFetch)
        Return LQueryManager.ExecuteQuery
    End Function

    ''' <summary>
    ''' The page count for PageSize comes from a freshly built query, so it matches a later paged
    ''' ExecuteQuery only if the options are unchanged in between.
    ''' </summary>
    Public Function GetTotalPaages(ByVal PageSize As Integer, Optional ByVal RecordsToFetch As Int32 = 0) As Int32
        Dim LQueryManager As LogicADOQueryManager = Build(RecordsToFetch)
        Return LQueryManager.GetTotalPages(PageSize)
    End Function

    Public Function ExecuteQuery(ByVal PageSize As Integer, ByVal PageNumber As Integer, Optional ByVal RecordsToFetch As Int32 = 0) As DataTable
        Dim LQueryManager As LogicADOQueryManager = Build(RecordsToFetch)
        Return LQueryManager.ExecuteQuery(PageSize, PageNumber)
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Only these four table references and Builder are cleared; the other table
                ' properties keep their objects.
                IMH = Nothing
                IMD = Nothing
                HD = Nothing
                Txn = Nothing
                If Builder IsNot Nothing Then
                    Builder.Dispose()
                End If
                Builder = Nothing
            End If
        End If
        ' Set outside the check so later calls do nothing.
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' Called after cleanup so the object is not finalized again after explicit disposal.
        System.GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
