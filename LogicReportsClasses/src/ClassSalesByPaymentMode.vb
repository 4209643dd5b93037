Imports Logic.NET.LogicCommDll
Imports Logic.NET.Reports.DataAccess

''' <summary>The period's sales of every branch by payment mode: branch, mode and amount.</summary>
Public Class ClassSalesByPaymentMode
    Inherits ClassReportBase

    Public Sub New(ByVal ClsGlobalBase As ClassGlobalBase)
        ' SALES_PAYMODE is the Rpt_Category the base constructor looks up in Rpt_Cfg for this
        ' report's code and name; with no matching row both stay unset.
        MyBase.New(ClsGlobalBase, "SALES_PAYMODE")
    End Sub

    Public Overrides Function GetReportData() As DataTable
        Using Payments As New ClassSaleMultiplePayment(ClsGlobalBase)
            Payments.Period = ClassSaleMultiplePayment.PeriodAs.Daily
            Payments.DisplayBranches = True
            Payments.BranchCode = -1
            Payments.UseDateFilter = True
            Payments.PropStartDate = CDate(Properties.StartDate)
            Payments.PropEndDate = CDate(Properties.EndDate)
            ' Returning from inside the Using block still disposes Payments once the query's table
            ' has been obtained.
            Return Payments.ExecuteQuery(0)
        End Using
    End Function
End Class
