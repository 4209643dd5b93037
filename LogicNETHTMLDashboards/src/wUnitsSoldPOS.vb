' A widget that shows the total quantity sold for the current branch in the dashboard's current
' period, next to the previous period's total. Build sums Tot_Qty twice through ParentDashboard's
' ClsGlobalBase, once for the current dates and once for the previous dates. It writes the results
' and a trend arrow into a stats label, which dbObject returns to the dashboard. The widget needs
' AddWidget to have set its parent, and Period must be updated first.
Imports Logic.NET.Reports.DataAccess
Imports System.Data
Imports Logic.Net.HTMLDashboardObjects
Imports LogicADONET

Public Class wUnitsSoldPOS
    Inherits widgetBase
    Private VarLabel As New dbStatsLabel
    Public Overrides Function ToString() As String
        Return Info
    End Function
    Public Sub New()
        MyBase.New
        InternalName = "wUnitsSoldPOS"
        Info = "Shows Units Sold for current branch for selected period"
        VarLabel.MainTitle = "Units Sold"
        VarLabel.SubValueTitle = "Previous "
    End Sub

    Private Sub BuildPreview()
    End Sub


    Public Overrides Sub Build()
        ' With no parent dashboard there is nothing to query, so the label is left with its
        ' constructor text.
        If ParentDashboard Is Nothing Then Exit Sub
        Dim Sls As New ClassSalesDataAccess(ParentDashboard.ClsGlobalBase)
        With Sls

            ' The current-period query is limited to the current branch. The previous-period query
            ' below sets the same flag.
            .ShowDataForCurrentBranch = True
            .Txn.Tot_Qty.Select(Aggregate.SUM, "Units_Sold")
            .UseDateFilter = True
            .PropStartDate = ParentDashboard.Period.StartDate
            .PropEndDate = ParentDashboard.Period.EndDate
            VarLabel.FeatureIcon = dbIcons.Editor.columns
            Using Dt = .ExecuteQuery(0)
                Dim t1 = Dt.Consolidate("", "Units_Sold")
                If t1.Rows.Count > 0 Then
                    If Trim(VarLabel.MainTitle) = "" Then VarLabel.MainTitle = "Units Sold"
                    VarLabel.MainValue = t1.Rows(0)("Units_Sold")
                End If
            End Using
        End With
        ' A fresh access object keeps the first query's settings from carrying over into this one.
        Sls = New ClassSalesDataAccess(ParentDashboard.ClsGlobalBase)
        With Sls
            .ShowDataForCurrentBranch = True
            .Txn.Tot_Qty.Select(Aggregate.SUM, "Units_Sold")
            .UseDateFilter = True
            .PropStartDate = ParentDashboard.Period.PreviousStartDate
            .PropEndDate = ParentDashboard.Period.PreviousEndDate
            Using Dt = .ExecuteQuery(0)
                If Dt.Rows.Count > 0 Then
                    If Trim(VarLabel.SubValueTitle) = "" Then VarLabel.SubValueTitle = "Previous "

                    ' A DBNull total becomes an empty string here, and Val turns that into 0.
                    VarLabel.SubValue = Val(Dt.Rows(0)("Units_Sold") & "")

                    ' For example, 40 units now against 55 before gives arrow_down, and equal
                    ' totals set no arrow. An icon that is already present is kept, even if the
                    ' trend has changed.
                    If Val(VarLabel.MainValue) > Val(VarLabel.SubValue) Then
                        If VarLabel.TrendIcon Is Nothing Then VarLabel.TrendIcon = dbIcons.Directional.arrow_up
                    Else
                        If Val(VarLabel.MainValue) < Val(VarLabel.SubValue) Then
                            If VarLabel.TrendIcon Is Nothing Then VarLabel.TrendIcon = dbIcons.Directional.arrow_down
                        End If
                    End If
                End If
            End Using
        End With
    End Sub


    Public Overrides ReadOnly Property dbObject As dbObjectBase
        Get
            Return VarLabel
        End Get
    End Property
    ''' <summary>
    ''' Returns the same label as dbObject, typed as a stats label for direct adjustment.
    ''' </summary>
    Public ReadOnly Property dbLablel As dbStatsLabel
        Get
            Return VarLabel
        End Get
    End Property
End Class
