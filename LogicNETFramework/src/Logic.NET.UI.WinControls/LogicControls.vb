Imports System.ComponentModel
Imports System.Windows.Forms
Imports Logic.NET.Win.Base

Namespace Logic.NET.UI.WinControls

    ''' <summary>A form bound to its UI-less wrapper: it raises the wrapper's Load, FormClosed and ControlActivated and follows its Text, WindowState and DialogResult.</summary>
    Public Class LogicForm
        Inherits Form

        Private _FormWrapper As LogicFormWrapper

        ''' <summary>
        ''' Setting links both ways by giving the wrapper this form as UIForm; assigning Nothing
        ''' fails at that line. Each set adds another StateChanged handler, and a previous wrapper
        ''' keeps its own.
        ''' </summary>
        Public Property FormWrapper As LogicFormWrapper
            Get
                Return _FormWrapper
            End Get
            Set(value As LogicFormWrapper)
                _FormWrapper = value
                value.UIForm = Me
                ' An empty wrapper text keeps the title the designer gave the form; the form's
                ' text is not copied back into the wrapper.
                If value.Text <> "" Then Text = value.Text
                ' Wrapper changes may come from any thread. Once the handle exists, they are
                ' queued to the form's thread; before that, they run directly.
                AddHandler value.StateChanged, Sub(s, Name) If IsHandleCreated AndAlso InvokeRequired Then BeginInvoke(Sub() Follow(Name)) Else Follow(Name)
                ' Only WindowState is applied at once. Text and DialogResult follow only on later
                ' changes.
                Follow("WindowState")
            End Set
        End Property

        ''' <summary>
        ''' Names other than these three are ignored. The enums are converted by number, so the
        ''' wrapper's values must match the WinForms ones.
        ''' </summary>
        Private Sub Follow(ByVal Name As String)
            Select Case Name
                Case "Text" : Text = FormWrapper.Text
                Case "WindowState" : WindowState = CType(FormWrapper.WindowState, FormWindowState)
                ' On a form shown with ShowDialog, setting DialogResult closes it.
                Case "DialogResult" : DialogResult = CType(FormWrapper.DialogResult, DialogResult)
            End Select
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            ' Runs after the base raises Load, so the form's own Load handlers run before the
            ' wrapper's.
            If FormWrapper IsNot Nothing Then FormWrapper.RaiseFormLoad(e)
        End Sub

        Protected Overrides Sub OnActivated(e As EventArgs)
            MyBase.OnActivated(e)
            ' Raised on every activation, not only the first.
            If FormWrapper IsNot Nothing Then FormWrapper.Form_Activate(-1)
        End Sub

        Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
            MyBase.OnFormClosed(e)
            ' Raised after the base has run the form's own FormClosed handlers.
            If FormWrapper IsNot Nothing Then FormWrapper.RaiseFormClosed(New LogicFormClosedEventArgs)
        End Sub
    End Class

    ''' <summary>
    ''' Adds itself to the designer's container, which disposes it with the form.
    ''' </summary>
    Public Class ucLogicTableLayoutPanel
        Inherits TableLayoutPanel
        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub
        Public WriteOnly Property UIWrapper As LogicClassControlBase
            Set(value As LogicClassControlBase)
                Bind(Me, value)
            End Set
        End Property
    End Class

    Public Class ucLogicPanel
        Inherits Panel
        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub
        Public WriteOnly Property UIWrapper As LogicClassControlBase
            Set(value As LogicClassControlBase)
                Bind(Me, value)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Has no container constructor, so the designer uses the default one. Through Bind, the label
    ''' shows the wrapper's Text, Visible and Enabled.
    ''' </summary>
    Public Class ucLogicLabelSimple
        Inherits Label
        Public WriteOnly Property UIWrapper As LogicClassControlBase
            Set(value As LogicClassControlBase)
                Bind(Me, value)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A ProgressBar matches none of Bind's control cases, so only Visible, Enabled and Text come
    ''' from the wrapper.
    ''' </summary>
    Public Class ucLogicProgressBar
        Inherits ProgressBar
        Public WriteOnly Property UIWrapper As LogicClassControlBase
            Set(value As LogicClassControlBase)
                Bind(Me, value)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Clicks call the wrapper's RaiseClick. The wrapper must be a ClassLogicButtonWrapper, or the
    ''' cast throws on the first click.
    ''' </summary>
    Public Class ucLogicButtonSimple
        Inherits Button
        Public WriteOnly Property UIWrapper As LogicClassControlBase
            Set(value As LogicClassControlBase)
                Bind(Me, value)
            End Set
        End Property
    End Class

    Public Class ucLogicTextBox
        Inherits TextBox
        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub
        ''' <summary>
        ''' These are only stored; typing is not filtered here, and every change of Text is written
        ''' to the wrapper.
        ''' </summary>
        Public Property NullText As String
        Public Property PropAllowConertSpaceToPer As Boolean
        Public Property PropBlockCharacters As String
        Public Property PropBlockSpecialChar As Boolean
        Public Property PropUseLanguage As Boolean
        Public WriteOnly Property UIWrapper As LogicClassControlBase
            Set(value As LogicClassControlBase)
                Bind(Me, value)
            End Set
        End Property
    End Class

End Namespace
