Imports Logic.NET.ReportGrid

Namespace Logic.NET.UI.ComWrapper

    ''' <summary>Shows a report's selection and gives back its text.</summary>
    Public Class ClassShowSelection
        Public Property PropReportClass As ILogicReport

        Public Function ShowSelection(ByVal ParaWhichSelection As ClassCommonRep.RepSelections, ByRef ClsSelect As ClassSelections) As String
            Return ClsSelect.SelectionString
        End Function
    End Class

End Namespace
