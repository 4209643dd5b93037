Imports System.Windows.Forms
Imports Logic.NET.Win.Base

Namespace Logic.NET.UI.WinControls

    ''' <summary>
    ''' Binds a real control to its wrapper both ways: the control shows the wrapper's state and
    ''' follows its changes (on the control's thread); the user's edits, checks, picks and clicks
    ''' reach the wrapper and raise its events.
    ''' </summary>
    Public Module UIBinding

        ''' <summary>
        ''' Call once per control and wrapper. Each call adds handlers on both sides and never
        ''' removes them, so the wrapper's events keep the control reachable.
        ''' </summary>
        Public Sub Bind(ByVal Ctl As Control, ByVal Wrapper As LogicClassControlBase)
            If Wrapper Is Nothing Then Exit Sub
            ' A wrapper with no text of its own takes the text the form's designer gave the control.
            If Wrapper.Text = "" AndAlso Not TypeOf Wrapper Is ClassLogicComboBoxWrapper Then Wrapper.Text = Ctl.Text
            ' Every property is pushed before the control's handlers are attached, so this first
            ' copy is not echoed back into the wrapper.
            Apply(Ctl, Wrapper, Nothing)
            AddHandler Wrapper.PropertyChanged, Sub(s, Name) OnControlThread(Ctl, Sub() Apply(Ctl, Wrapper, Name))
            AddHandler Wrapper.FocusRequested, Sub(s, e) OnControlThread(Ctl, Sub() Ctl.Focus())
            ' The first matching case wins. CheckBox derives from ButtonBase, so it must be tested
            ' before ButtonBase, or a check box would get click wiring and a failing cast to a
            ' button wrapper.
            Select Case True
                Case TypeOf Ctl Is ComboBox
                    Dim Combo As ComboBox = CType(Ctl, ComboBox), W As ClassLogicComboBoxWrapper = CType(Wrapper, ClassLogicComboBoxWrapper)
                    ' Apply writes the index back only when it differs, so a change coming from
                    ' the combo ends there.
                    AddHandler Combo.SelectedIndexChanged, Sub() W.SelectedIndex = Combo.SelectedIndex
                    ' The key code is converted by number into WinKeys.
                    AddHandler Combo.KeyDown, Sub(s, e) W.RaiseKeyDown(New LogicKeyEventArgs(CType(e.KeyCode, WinKeys)))
                Case TypeOf Ctl Is CheckedListBox
                    Dim List As CheckedListBox = CType(Ctl, CheckedListBox), W As ClassLogicCheckedListBoxWrapper = CType(Wrapper, ClassLogicCheckedListBoxWrapper)
                    ' ItemCheck fires before the state changes, so e.NewValue is used rather than
                    ' reading the list.
                    AddHandler List.ItemCheck, Sub(s, e) W.SetItemChecked(e.Index, e.NewValue = CheckState.Checked)
                Case TypeOf Ctl Is CheckBox
                    Dim Box As CheckBox = CType(Ctl, CheckBox)
                    AddHandler Box.CheckedChanged, Sub() CType(Wrapper, ClassLogicCheckBoxWrapper).Checked = Box.Checked
                Case TypeOf Ctl Is ButtonBase
                    AddHandler Ctl.Click, Sub() CType(Wrapper, ClassLogicButtonWrapper).RaiseClick(New LogicClickEventArgs)
                Case TypeOf Ctl Is TextBoxBase
                    ' Every text change, including each keystroke, is written to the wrapper.
                    AddHandler Ctl.TextChanged, Sub() Wrapper.Text = Ctl.Text
            End Select
        End Sub

        ''' <summary>
        ''' Before the handle exists, BeginInvoke cannot be used, so the action runs on the calling
        ''' thread. Once the handle exists, BeginInvoke queues the action and returns without
        ''' waiting.
        ''' </summary>
        Private Sub OnControlThread(ByVal Ctl As Control, ByVal Action As Action)
            If Ctl.IsHandleCreated AndAlso Ctl.InvokeRequired Then Ctl.BeginInvoke(Action) Else Action()
        End Sub

        ''' <summary>Copies the named property (all of them for Nothing) from the wrapper to the control.</summary>
        Private Sub Apply(ByVal Ctl As Control, ByVal Wrapper As LogicClassControlBase, ByVal Name As String)
            ' Visible and Enabled apply to every wrapper type.
            If Name Is Nothing OrElse Name = "Visible" Then Ctl.Visible = Wrapper.Visible
            If Name Is Nothing OrElse Name = "Enabled" Then Ctl.Enabled = Wrapper.Enabled
            Select Case True
                Case TypeOf Wrapper Is ClassLogicComboBoxWrapper
                    Dim Combo As ComboBox = CType(Ctl, ComboBox), W As ClassLogicComboBoxWrapper = CType(Wrapper, ClassLogicComboBoxWrapper)
                    ' The control's items are replaced wholesale from the wrapper's list whenever
                    ' Items changes, or on the first full copy.
                    If Name Is Nothing OrElse Name = "Items" Then
                        Combo.Items.Clear()
                        Combo.Items.AddRange(W.Items.ToArray)
                    End If
                    ' Comparing first avoids raising SelectedIndexChanged when the index is
                    ' already right.
                    If Combo.SelectedIndex <> W.SelectedIndex Then Combo.SelectedIndex = W.SelectedIndex
                Case TypeOf Wrapper Is ClassLogicCheckedListBoxWrapper
                    Dim List As CheckedListBox = CType(Ctl, CheckedListBox), W As ClassLogicCheckedListBoxWrapper = CType(Wrapper, ClassLogicCheckedListBoxWrapper)
                    If Name Is Nothing OrElse Name = "Items" Then
                        List.Items.Clear()
                        List.Items.AddRange(W.Items.ToArray)
                    End If
                    ' Checks are pushed for every item on any property change. Only items whose
                    ' state differs are set, which limits ItemCheck events echoing back.
                    For i As Integer = 0 To List.Items.Count - 1
                        If List.GetItemChecked(i) <> W.GetItemChecked(i) Then List.SetItemChecked(i, W.GetItemChecked(i))
                    Next
                Case TypeOf Wrapper Is ClassLogicListViewWrapper
                    Dim View As ListView = CType(Ctl, ListView)
                    If Name Is Nothing OrElse Name = "Items" Then
                        View.Items.Clear()
                        ' Each item is shown in one column as its CStr text, so items must convert
                        ' to String.
                        For Each Item In CType(Wrapper, ClassLogicListViewWrapper).Items
                            View.Items.Add(CStr(Item))
                        Next
                    End If
                Case TypeOf Wrapper Is ClassLogicCheckBoxWrapper
                    ' Pushed on any property change; only an actual change of state raises
                    ' CheckedChanged.
                    CType(Ctl, CheckBox).Checked = CType(Wrapper, ClassLogicCheckBoxWrapper).Checked
                Case Else
                    ' The wrapper's text reaches the control only for wrappers not matched above.
                    ' Combo, checked list, list view and check box wrappers never set the
                    ' control's text here.
                    If Name Is Nothing OrElse Name = "Text" Then Ctl.Text = Wrapper.Text
            End Select
        End Sub

    End Module

End Namespace
