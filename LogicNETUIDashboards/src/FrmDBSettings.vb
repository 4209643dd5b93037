Imports System.ComponentModel
Imports Logic.NET.UI.Controls
Imports Logic.NET.UI.WinControls
Imports Logic.NET.Win.Base

''' <summary>
''' The dashboard settings dialog for a ClassUIDBSettings wrapper: one real control for each of
''' its control wrappers, in their order, each bound to its wrapper.
''' </summary>
Public Class FrmDBSettings
    Inherits LogicForm

    ''' <summary>
    ''' This container is passed to the combo and text-box constructors and is disposed in Dispose.
    ''' </summary>
    Private ReadOnly components As New Container

    Sub New(ByVal f As LogicFormWrapper)
        ' A single top-down, scrolling panel fills the form, so the created controls stack
        ' vertically in the order the loop adds them.
        Dim Layout As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .FlowDirection = FlowDirection.TopDown, .Padding = New Padding(8)}
        ' Only public properties whose type is or derives from LogicClassControlBase are taken.
        For Each Member In f.GetType.GetProperties.Where(Function(p) GetType(LogicClassControlBase).IsAssignableFrom(p.PropertyType))
            Dim Wrapper As LogicClassControlBase = CType(Member.GetValue(f), LogicClassControlBase)
            Dim Ctl As Control
            ' Select Case True takes the first branch that matches, so the order of the cases
            ' matters if one wrapper class derives from another. A wrapper of any other type gets
            ' no control.
            Select Case True
                Case TypeOf Wrapper Is ClassLogicLabelWrapper : Ctl = New ucLogicLabelSimple With {.AutoSize = True, .UIWrapper = Wrapper}
                Case TypeOf Wrapper Is ClassLogicComboBoxWrapper : Ctl = New ucLogicCombo(components) With {.DropDownStyle = ComboBoxStyle.DropDownList, .UIWrapper = Wrapper}
                Case TypeOf Wrapper Is ClassLogicNumericTextboxWrapper : Ctl = New ucLogicNumericTextBox With {.UIWrapper = Wrapper}
                Case TypeOf Wrapper Is ClassLogicDateControlWrapper : Ctl = New ucLogicDateTextBox With {.UIWrapper = Wrapper}
                Case TypeOf Wrapper Is ClassLogicTextBoxWrapper : Ctl = New ucLogicTextBox(components) With {.UIWrapper = Wrapper}
                Case TypeOf Wrapper Is ClassLogicButtonWrapper : Ctl = New ucLogicButtonSimple With {.UIWrapper = Wrapper}
                ' Plain check boxes and checked list boxes have no UIWrapper property, so they are
                ' bound through UIBinding below.
                Case TypeOf Wrapper Is ClassLogicCheckBoxWrapper : Ctl = New CheckBox With {.AutoSize = True}
                Case TypeOf Wrapper Is ClassLogicCheckedListBoxWrapper : Ctl = New CheckedListBox With {.CheckOnClick = True, .Height = 120}
                Case Else : Continue For
            End Select
            If TypeOf Ctl Is CheckBox OrElse TypeOf Ctl Is CheckedListBox Then UIBinding.Bind(Ctl, Wrapper)
            If TypeOf Ctl Is CheckBox Then Ctl.Text = Wrapper.Text
            ' Each control is named after its wrapper property.
            Ctl.Name = Member.Name
            ' Narrower controls are widened and wider ones keep their width: a width of 100
            ' becomes 260, and 300 stays 300.
            Ctl.Width = Math.Max(Ctl.Width, 260)
            Layout.Controls.Add(Ctl)
        Next
        Controls.Add(Layout)
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(560, 640)
        FormWrapper = f
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only when disposing is True, and always before the base form
        ' is disposed.
        If disposing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
