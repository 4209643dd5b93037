Namespace Logic.NET.ReportGrid

    ''' <summary>A report class: its settings and rows, and its own toolbar buttons.</summary>
    Public Interface ILogicReport
        ReadOnly Property Properties As ClassReportProperties
        ''' <summary>Sends the report's toolbar buttons ("id|text", or "dropId|dropText|id|text") through Properties.CommonRep, with an empty entry last, which the viewer does not read.</summary>
        Sub UpdateToolBar()
        Sub ReportToolBarButtonClicked(ByVal ButtonName As String)
        ''' <summary>The report's rows for Properties.StartDate to Properties.EndDate.</summary>
        Function GetReportData() As DataTable
    End Interface

    Public Class ClassConfigStrings
        Public Property RptCode As Integer
        Public Property RptName As String = ""
    End Class

    Public Class ClassReportProperties
        Public Property ConfigStrings As New ClassConfigStrings
        Public Property StartDate As Object
        Public Property EndDate As Object
        Public Property StatusStr As String = ""
        ''' <summary>The rows of the last run.</summary>
        Public Property GridRep As New ClassReportGrid
        Public Property CommonRep As New ClassCommonRep
    End Class

    ''' <summary>A report's result rows.</summary>
    Public Class ClassReportGrid
        Public Property DataSource As DataTable

        ''' <summary>A copy of the rows; with UseCaptions the columns are named by their captions.</summary>
        Public Function ToDataTable(ByVal UseCaptions As Boolean) As DataTable
            Dim Dt As DataTable = If(DataSource Is Nothing, New DataTable, DataSource.Copy)
            If UseCaptions Then
                For Each Col As DataColumn In Dt.Columns
                    Col.ColumnName = Col.Caption
                Next
            End If
            Return Dt
        End Function
    End Class

    ''' <summary>What a report tells the form showing it.</summary>
    Public Class ClassCommonRep
        Public Enum RepSelections
            None
        End Enum

        Public Event UpdateRepFormToolBar(ByRef paraarrbuttons() As String)
        Public Event ViewReportGrid()

        Public Sub RaiseUpdateRepFormToolBar(ByVal Buttons() As String)
            RaiseEvent UpdateRepFormToolBar(Buttons)
        End Sub

        Public Sub RaiseViewReportGrid()
            RaiseEvent ViewReportGrid()
        End Sub
    End Class

    Public Class ClassSelections
        Public Property SelectionString As String = ""
    End Class

    Public Class ClassShowConfig
    End Class

End Namespace
