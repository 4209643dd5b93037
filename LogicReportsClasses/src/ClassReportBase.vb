Imports Logic.NET.LogicCommDll
Imports Logic.NET.ReportGrid

''' <summary>A report registered in Rpt_Cfg under its category, which gives its code and name.</summary>
Public MustInherit Class ClassReportBase
    Implements ILogicReport

    Protected ReadOnly ClsGlobalBase As ClassGlobalBase

    Protected Sub New(ByVal ClsGlobalBase As ClassGlobalBase, ByVal RptCategory As String)
        Me.ClsGlobalBase = ClsGlobalBase
        Dim Cfg As DataTable = ClsGlobalBase.ClsLogicGlobal.PropLogicDB.ExecuteQuery("SELECT Rpt_Code, Rpt_Name FROM Rpt_Cfg WHERE Rpt_Category = @p0", RptCategory)
        If Cfg.Rows.Count > 0 Then
            Properties.ConfigStrings.RptCode = CInt(Cfg.Rows(0)("Rpt_Code"))
            Properties.ConfigStrings.RptName = Cfg.Rows(0)("Rpt_Name") & ""
        End If
    End Sub

    Public ReadOnly Property Properties As New ClassReportProperties Implements ILogicReport.Properties

    ''' <summary>The report's own toolbar buttons, "id|text".</summary>
    Protected Overridable ReadOnly Property ToolBarButtons As String()
        Get
            Return New String() {}
        End Get
    End Property

    ''' <summary>Sends the buttons with an empty entry last: the viewer reads all but the last entry.</summary>
    Public Sub UpdateToolBar() Implements ILogicReport.UpdateToolBar
        Properties.CommonRep.RaiseUpdateRepFormToolBar(ToolBarButtons.Concat({""}).ToArray)
    End Sub

    Public Overridable Sub ReportToolBarButtonClicked(ByVal ButtonName As String) Implements ILogicReport.ReportToolBarButtonClicked
    End Sub

    Public MustOverride Function GetReportData() As DataTable Implements ILogicReport.GetReportData
End Class
