Imports System.Drawing
Imports System.Windows.Forms

Namespace Logic.NET.Win.Base

    ''' <summary>
    ''' A UI-less form: its state, its control wrappers and its events. Show and ShowDialog ask the
    ''' registered forms manager (an object with GetForm(LogicFormWrapper) As Form) for the real
    ''' form; with none, or when it gives Nothing, the wrapper runs headless: Load is raised and
    ''' nothing is drawn.
    ''' </summary>
    Public Class LogicFormWrapper
        Implements IDisposable

        Public Shared Property FormsManager As Object

        Public Event Load(ByVal sender As Object, ByVal e As EventArgs)
        Public Event FormClosed(ByVal sender As Object, ByVal e As LogicFormClosedEventArgs)
        Public Event ControlActivated(ByVal Sender As Object, ByVal c As LogicClassControlBase)
        Public Event Disposed(ByVal sender As Object, ByVal e As EventArgs)
        ''' <summary>Text, WindowState or DialogResult changed; the bound form follows.</summary>
        Public Event StateChanged(ByVal Sender As Object, ByVal PropertyName As String)

        Private _Text As String = ""
        Private _WindowState As LogicFormWindowState
        Private _DialogResult As LogicDialogResult

        ''' <summary>The real form bound to this wrapper, if any.</summary>
        Public Property UIForm As Form

        Public Property Name As String
        Public Property ClientSize As Size

        Public Property Text As String
            Get
                Return _Text
            End Get
            Set(value As String)
                _Text = value
                RaiseEvent StateChanged(Me, "Text")
            End Set
        End Property

        Public Property WindowState As LogicFormWindowState
            Get
                Return _WindowState
            End Get
            Set(value As LogicFormWindowState)
                _WindowState = value
                RaiseEvent StateChanged(Me, "WindowState")
            End Set
        End Property

        ''' <summary>Setting a result other than None closes a dialog.</summary>
        Public Property DialogResult As LogicDialogResult
            Get
                Return _DialogResult
            End Get
            Set(value As LogicDialogResult)
                _DialogResult = value
                RaiseEvent StateChanged(Me, "DialogResult")
            End Set
        End Property

        Public Sub RaiseFormLoad(ByVal e As EventArgs)
            RaiseEvent Load(Me, e)
        End Sub

        Public Sub RaiseFormClosed(ByVal e As LogicFormClosedEventArgs)
            RaiseEvent FormClosed(Me, e)
        End Sub

        Public Sub RaiseControlActivated(ByVal c As LogicClassControlBase)
            RaiseEvent ControlActivated(Me, c)
        End Sub

        ''' <summary>The form became active; -1 names no control.</summary>
        Public Overridable Sub Form_Activate(ByVal ControlIndex As Integer)
            RaiseEvent ControlActivated(Me, Nothing)
        End Sub

        Private Function GetUIForm() As Form
            If UIForm Is Nothing AndAlso FormsManager IsNot Nothing Then UIForm = FormsManager.GetForm(Me)
            Return UIForm
        End Function

        Public Sub Show()
            If GetUIForm() Is Nothing Then RaiseFormLoad(EventArgs.Empty) Else UIForm.Show()
        End Sub

        Public Function ShowDialog() As LogicDialogResult
            If GetUIForm() Is Nothing Then
                RaiseFormLoad(EventArgs.Empty)
            Else
                UIForm.ShowDialog()
            End If
            Return DialogResult
        End Function

        Public Sub Close()
            If UIForm Is Nothing Then RaiseFormClosed(New LogicFormClosedEventArgs) Else UIForm.Close()
        End Sub

        Public ReadOnly Property CanFocus As Boolean
            Get
                Return UIForm IsNot Nothing AndAlso UIForm.CanFocus
            End Get
        End Property

        Public Sub Focus()
            If UIForm IsNot Nothing Then UIForm.Focus()
        End Sub

        Public Sub SuspendLayout()
        End Sub

        ''' <summary>Lets the bound form repaint while work runs; headless there is nothing to pump.</summary>
        Public Sub DoEvents()
            If UIForm IsNot Nothing Then Application.DoEvents()
        End Sub

        ''' <summary>The error in a message box over the form; headless, on the error output.</summary>
        Public Sub DisplayError(ByVal ex As Exception)
            If UIForm Is Nothing Then
                Console.Error.WriteLine(ex)
            Else
                MessageBox.Show(UIForm, ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Sub

        ''' <summary>A message box (MsgBoxStyle buttons and icon); its result goes to Callback. Headless, the message is written out and taken as answered OK.</summary>
        Public Sub ShowMessage(ByVal Message As String, ByVal Style As MsgBoxStyle, ByVal Title As String, ByVal Callback As Action(Of LogicMsgBoxResult))
            Dim Result As LogicMsgBoxResult = LogicMsgBoxResult.Ok
            If UIForm Is Nothing Then
                Console.WriteLine(Title & ": " & Message)
            Else
                Result = CType(MsgBox(Message, Style, Title), LogicMsgBoxResult)
            End If
            If Callback IsNot Nothing Then Callback(Result)
        End Sub

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            RaiseEvent Disposed(Me, EventArgs.Empty)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
        End Sub
    End Class

End Namespace
