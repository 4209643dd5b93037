Imports Logic.NET.LogicCommDll
Imports Logic.NET.Reports.DataAccess

''' <summary>The sale lines of the period: date, bill, item, group, branch, quantity and amount, for the login's branch or, after "All Branches", for every branch.</summary>
Public Class ClassSalesLines
    Inherits ClassReportBase

    ''' <summary>
    ''' Starts False, so the first fetch shows only the login's branch; a click changes the scope
    ''' only from the next GetReportData call.
    ''' </summary>
    Private AllBranches As Boolean

    Public Sub New(ByVal ClsGlobalBase As ClassGlobalBase)
        MyBase.New(ClsGlobalBase, "SALES_LINES")
    End Sub

    Protected Overrides ReadOnly Property ToolBarButtons As String()
        Get
            ' Entries take the form "id|text"; the id ALLBRANCHES must match the one
            ' ReportToolBarButtonClicked checks, or the button does nothing.
            Return {"ALLBRANCHES|All Branches"}
        End Get
    End Property

    Public Overrides Sub ReportToolBarButtonClicked(ByVal ButtonName As String)
        If ButtonName <> "ALLBRANCHES" Then Exit Sub
        ' Each click toggles the scope, so a second click returns to the login's branch, and the
        ' status line names whichever scope is now set.
        AllBranches = Not AllBranches
        Properties.StatusStr = If(AllBranches, "Lines of every branch", "Lines of " & ClsGlobalBase.ClsLogicGlobal.Cod_BranchName)
    End Sub

    Public Overrides Function GetReportData() As DataTable
        Using Sales As New ClassSalesDataAccess(ClsGlobalBase)
            Sales.HD.Vouch_Date.Select("Bill_Date")
            Sales.HD.Vouch_Num.Select("Bill_No")
            Sales.IMN.Item_Name.Select("Item")
            Sales.GM.group_name.Select("Item_Group")
            Sales.BM.Branch_Name.Select("Branch")
            Sales.Txn.Tot_Qty.Select("Qty")
            Sales.Txn.Calc_Net_Amt.Select("Amount")
            ' The two flags have opposite sense: when AllBranches is False the query is limited to
            ' the current branch.
            Sales.ShowDataForCurrentBranch = Not AllBranches
            Sales.UseDateFilter = True
            Sales.PropStartDate = CDate(Properties.StartDate)
            Sales.PropEndDate = CDate(Properties.EndDate)
            Dim Dt As DataTable = Sales.ExecuteQuery(0)
            ' Replaces the scope text set by the button with the row count; for example, 42 rows
            ' give "42 sale lines".
            Properties.StatusStr = Dt.Rows.Count & " sale lines"
            Return Dt
        End Using
    End Function
End Class
