Imports Logic.NET.LogicCommDll
Imports Logic.NET.ReportGrid
Imports Logic.NET.Win.Base

Namespace Logic.NET.UI.Wrapper.Reports.Viewer

    ''' <summary>
    ''' The report form: a report class (PropClass), its period (TxtDateFrom..TxtDateTo) and its
    ''' result (PropGridRep). BtnCreate runs the report for the period; BtnClose closes the form.
    ''' </summary>
    Public Class ClassUIRepForm
        Inherits LogicGlobalFormWrapper

        ''' <summary>
        ''' RefreshUI is raised from the PropClass setter; ViewReportEventHandler only after a
        ''' report run that threw nothing.
        ''' </summary>
        Public Event RefreshUI()
        Public Event ShowDashboard()
        Public Event ViewReportEventHandler()
        Public Event ShowSelection(ByVal ParaWhichSelection As ClassCommonRep.RepSelections, ByRef ClsSelect As ClassSelections)

        Public WithEvents ComboConfiguration As New ClassLogicComboBoxWrapper(Me)
        ''' <summary>
        ''' Each name declared with As New gets its own instance, so TxtDateFrom and TxtDateTo are
        ''' two separate date controls; the same holds for the other shared declarations here.
        ''' </summary>
        Public TxtDateFrom, TxtDateTo As New ClassLogicDateControlWrapper(Me)
        Public LstSelections, LstFinYear As New ClassLogicListViewWrapper(Me)
        Public tblPanelBase As New ClassLogicContainerWrapper
        Public LblConfiguration, lblFrom, lblTo, lblStatusMain As New ClassLogicLabelWrapper(Me)
        Public pb1 As New ClassLogicProgressBarWrapper(Me)
        Public WithEvents BtnCreate, BtnCancel, BtnClose, BtnView As New ClassLogicButtonWrapper(Me)

        Private _PropClass As ILogicReport

        ''' <summary>
        ''' The field initializers above run after MyBase.New, so the controls exist here; the
        ''' progress bar starts hidden and the cancel button disabled.
        ''' </summary>
        Public Sub New(ByVal ClsGlobalBase As ClassGlobalBase)
            MyBase.New(ClsGlobalBase)
            pb1.Visible = False
            BtnCancel.Enabled = False
        End Sub

        Public Property ClsUserModifyDet As Object
        Public Property PropRptCode As Integer
        Public Property PropZoomDown As Boolean
        Public Property PropPreDefinedSelections As String
        Public Property PropGridExtraOptionsRow As Integer

        ''' <summary>The report shown; setting it asks the UI to bind to the report.</summary>
        Public Property PropClass As ILogicReport
            Get
                Return _PropClass
            End Get
            Set(value As ILogicReport)
                ' The value is stored before RefreshUI is raised, so handlers that read PropClass
                ' see the new report.
                _PropClass = value
                RaiseEvent RefreshUI()
            End Set
        End Property

        ''' <summary>
        ''' Reads through PropClass, so this and PropClsCommonRep need PropClass set first.
        ''' </summary>
        Public ReadOnly Property PropGridRep As ClassReportGrid
            Get
                Return PropClass.Properties.GridRep
            End Get
        End Property

        Public ReadOnly Property PropClsCommonRep As ClassCommonRep
            Get
                Return PropClass.Properties.CommonRep
            End Get
        End Property

        ''' <summary>
        ''' The period goes onto the report's Properties before GetReportData is called, and the
        ''' result becomes the grid's data source; a date text CDate cannot read throws, which lands
        ''' in the Catch, so no view is requested.
        ''' </summary>
        Private Sub BtnCreate_Click(ByVal Sender As Object, ByVal e As LogicClickEventArgs) Handles BtnCreate.Click
            Try
                pb1.Visible = True
                BtnCreate.Enabled = False
                With PropClass.Properties
                    .StartDate = CDate(TxtDateFrom.Text)
                    .EndDate = CDate(TxtDateTo.Text)
                    .GridRep.DataSource = PropClass.GetReportData()
                End With
                RaiseEvent ViewReportEventHandler()
            Catch ex As Exception
                BtnCreate.Enabled = True ' before the message: the viewer copies the button's state while a message is up
                DisplayError(ex)
            Finally
                pb1.Visible = False
                ' Runs on both paths, so the progress bar is hidden and the button usable again
                ' whether the report loaded or failed.
                BtnCreate.Enabled = True
            End Try
        End Sub

        Private Sub BtnClose_Click(ByVal Sender As Object, ByVal e As LogicClickEventArgs) Handles BtnClose.Click
            Close()
        End Sub
    End Class

End Namespace
