Imports LogicADONET
Imports Logic.NET.Reports.DataAccess
Imports Xunit

Public Class DataLayerTests

    <Fact>
    Public Sub SalesLinesOfTheRangeAcrossTheYearBoundary()
        Dim Session = NewSession()
        Dim Db = Session.ClsLogicGlobal.PropLogicDB
        ' The range runs from March 31 into April 2, across the boundary the test is named for.
        AddMasters(Db, #3/30/2026#, #3/31/2026#, #4/1/2026#, #4/2/2026#, #4/5/2026#)
        AddSale(Db, 1, #3/30/2026#, 1, 100)
        AddSale(Db, 2, #3/31/2026#, 2, 250)
        AddSale(Db, 3, #4/2/2026#, 3, 400)
        ' Sale 4 falls inside the range but is cancelled, so neither its bill nor its 900 may
        ' appear in the results below.
        AddSale(Db, 4, #4/2/2026#, 9, 900, Cancelled:=True)
        AddSale(Db, 5, #4/5/2026#, 1, 50)
        Using Sales As New ClassSalesDataAccess(Session)
            Sales.Txn.Calc_Net_Amt.Select("Amount")
            Sales.HD.Vouch_Num.Select("Bill")
            Sales.UseDateFilter = True
            Sales.PropStartDate = #3/31/2026#
            Sales.PropEndDate = #4/2/2026#
            Dim Dt As DataTable = Sales.ExecuteQuery(0)
            ' Both ends of the range are inclusive. Sale 2 on the start day and sale 3 on the end
            ' day remain, while sale 1 (March 30) and sale 5 (April 5) fall outside. Bill numbers
            ' are expected as B followed by the voucher code, and the rows are sorted here because
            ' the query's own order is not asserted.
            Assert.Equal({"B2", "B3"}, Dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Bill"))).OrderBy(Function(b) b).ToArray)
            ' 250 + 400 = 650, which also shows that the cancelled 900 was left out.
            Assert.Equal(650.0, Dt.Rows.Cast(Of DataRow).Sum(Function(r) CDbl(r("Amount"))))
        End Using
        ' A fresh instance with no date filter, so only the In filter narrows the rows and sale 5
        ' on April 5 is found again.
        Using Sales As New ClassSalesDataAccess(Session)
            Sales.HD.Vouch_Num.Select("Bill")
            ' The In criterion takes all its values as one comma-separated string.
            Sales.Builder.AddFilter(Sales.HD.Vouch_Num, FilterCriteria.In, "B3,B5")
            Assert.Equal({"B3", "B5"}, Sales.ExecuteQuery(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Bill"))).OrderBy(Function(b) b).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub SaleTotalsPerPaymentMode()
        Dim Session = NewSession()
        Dim Db = Session.ClsLogicGlobal.PropLogicDB
        AddMasters(Db, #4/2/2026#)
        ' Sales 1 and 2 are paid in CH and sale 3 in CR; the totals below expect CH under Cash
        ' (100 + 40) and CR under Credit.
        AddSale(Db, 1, #4/2/2026#, 1, 100, "CH")
        AddSale(Db, 2, #4/2/2026#, 1, 40, "CH")
        AddSale(Db, 3, #4/2/2026#, 1, 70, "CR")
        ' Vouchers 4 and 5 split their payment over several modes. Voucher 4 pays 60 cash and 30
        ' cheque. Voucher 5 pays 40 cash and 60 by card, with the card part spread over two detail
        ' rows (35 + 25) whose card number 1 leads through CC_No_Mst to the master named Visa.
        Exec(Db, "INSERT INTO Sl_Head20262027 (Vouch_Code, Vouch_Date, Branch_Code, MPM_Code, net_amt) VALUES (4, '2026-04-02 00:00:00', 1, 1, 90)",
             "INSERT INTO SL_MPM20262027 (Code, Vouch_Code, Cash_Amount, Cheque_Amount, Gift_Vouch_Amount, Credit_Amount) VALUES (1, 4, 60, 30, 0, 0)",
             "INSERT INTO Sl_Head20262027 (Vouch_Code, Vouch_Date, Branch_Code, MPM_Code, net_amt) VALUES (5, '2026-04-02 00:00:00', 1, 2, 100)",
             "INSERT INTO SL_MPM20262027 (Code, Vouch_Code, Cash_Amount, Cheque_Amount, Gift_Vouch_Amount, Credit_Amount, CC_Amount) VALUES (2, 5, 40, 0, 0, 0, 60)",
             "INSERT INTO Sl_CC_Det20262027 (Code, MPM_Code, Vouch_Code, CC_No_Code, CC_Amount) VALUES (3, 2, 5, 1, 35), (4, 2, 5, 1, 25)",
             "INSERT INTO CC_No_Mst (CC_No_Code, CC_Code) VALUES (1, 10)",
             "INSERT INTO Setup_Masters (Code, Mst_Name, Mst_Type) VALUES (10, 'Visa', 'CC')")
        Using Payments As New ClassSaleMultiplePayment(Session)
            Payments.Period = ClassSaleMultiplePayment.PeriodAs.Daily
            Payments.UseDateFilter = True
            Payments.PropStartDate = #4/1/2026#
            Payments.PropEndDate = #4/3/2026#
            ' Rows are grouped by payment mode, with a null amount counting as 0, so each total
            ' sums over every period row the daily query returns.
            Dim Totals = Payments.ExecuteQuery(0).Rows.Cast(Of DataRow).GroupBy(Function(r) CStr(r("PaymentMode"))).ToDictionary(Function(g) g.Key, Function(g) g.Sum(Function(r) If(IsDBNull(r("Amount")), 0, CDbl(r("Amount")))))
            ' 140 from sales 1 and 2, plus 60 from voucher 4 and 40 from voucher 5.
            Assert.Equal(240.0, Totals("Cash"))
            Assert.Equal(70.0, Totals("Credit"))
            Assert.Equal(30.0, Totals("Cheque"))
            ' The card amount is reported under the card master's name: 35 + 25.
            Assert.Equal(60.0, Totals("Visa"))
        End Using
    End Sub

    <Fact>
    Public Sub RecordsetAddsEditsAndUpdatesItsRow()
        Dim Db = NewDatabase("LogicDb")
        Dim Rs As New LogicDataSet
        ' The query carries a NOLOCK table hint, which the recordset has to accept; no row exists
        ' yet for user 7.
        Rs.OpenRecordset("SELECT * FROM QV_Rpt_Access WITH(NOLOCK) Where UserCode = 7", LogicDataSetOpenType.adOpenDynamic, Db)
        Assert.Equal(0, Rs.RecordCount)
        Rs.AddNew()
        Rs.SetFieldValue("UserCode", 7)
        Rs.SetFieldValue("ReportCode", 3)
        Rs.SetFieldValue("Load_Chart_On_Startup", True)
        Rs.Update(True)
        Rs.CloseRecordset()

        ' Reopened without an open type, the added row is read back with its boolean flag intact.
        Rs.OpenRecordset("SELECT * FROM QV_Rpt_Access Where UserCode = 7", Db)
        Assert.Equal(1, Rs.RecordCount)
        Assert.Equal(True, Rs.GetFieldValue("Load_Chart_On_Startup"))
        Rs.Edit()
        Rs.SetFieldValue("ReportTitle", "Daily sales")
        Rs.Update(True)
        Rs.CloseRecordset()
        ' Closing a recordset that is already closed must not throw, or the test fails here.
        Rs.CloseRecordset()

        Assert.Equal("Daily sales", Db.ExecuteScaler("SELECT ReportTitle FROM QV_Rpt_Access WHERE ReportCode = 3"))
        ' COUNT(*) is expected back as a Long, because 1L is compared with the returned object;
        ' the edit also added no second row.
        Assert.Equal(1L, Db.ExecuteScaler("SELECT COUNT(*) FROM QV_Rpt_Access"))
    End Sub

    <Fact>
    Public Sub RolledBackTransactionLeavesNoRow()
        Dim Db = NewDatabase("LogicDb")
        ' Inside the transaction the insert is visible through Db, and after the rollback it is
        ' gone.
        Db.BeginTransaction()
        Db.Execute("INSERT INTO Branch_Mst (Branch_Code, Branch_Name) VALUES (2, 'North')")
        Assert.Equal(1L, Db.ExecuteScaler("SELECT COUNT(*) FROM Branch_Mst WHERE Branch_Code = 2"))
        Db.RollBackTransaction()
        Assert.Equal(0L, Db.ExecuteScaler("SELECT COUNT(*) FROM Branch_Mst WHERE Branch_Code = 2"))
    End Sub

    <Fact>
    Public Sub TSqlWithHintsTopAndConvertReturnsTheRightRows()
        Dim Db = NewDatabase("LogicDb")
        AddSale(Db, 1, #4/1/2026#, 1, 10)
        AddSale(Db, 2, #4/2/2026#, 1, 20)
        AddSale(Db, 3, #4/3/2026#, 1, 30)
        AddSale(Db, 4, #4/10/2026#, 1, 40)
        ' CONVERT style 103 reads both strings as day/month/year, so the range is 2 to 10 April
        ' inclusive. Sales 2, 3 and 4 match and sale 1 does not; TOP 2 after the descending sort
        ' keeps 4 and 3.
        Dim Dt = Db.ExecuteQuery("SELECT TOP 2 HD.Vouch_Code, HD.Vouch_Date FROM Sl_Head20262027 As HD WITH (NOLOCK) WHERE HD.Deleted = False AND HD.Vouch_Date Between CONVERT(DATETIME,'02/04/2026',103) AND Convert(SmallDateTime,'10/04/2026',103) ORDER BY HD.Vouch_Code Desc")
        Assert.Equal({4, 3}, Dt.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("Vouch_Code"))).ToArray)
        ' The column comes back as a date equal to the date of sale 4.
        Assert.Equal(#4/10/2026#, Dt.Rows(0)("Vouch_Date"))
    End Sub

End Class
