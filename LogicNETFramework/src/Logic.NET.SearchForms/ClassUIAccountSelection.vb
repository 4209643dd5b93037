Imports System.Drawing
Imports System.Windows.Forms
Imports Logic.NET.LogicCommDll

Namespace Logic.NET.SearchForms

    ''' <summary>A modal pick list of the accounts; PropSelectedCodesStr gives the chosen act_codes as "12,15", "" when cancelled.</summary>
    Public Class ClassUIAccountSelection
        Private ReadOnly ClsGlobalBase As ClassGlobalBase

        Public Sub New(ByVal ClsGlobalBase As ClassGlobalBase)
            Me.ClsGlobalBase = ClsGlobalBase
        End Sub

        Public Property AllowMultSel As Boolean
        Public Property PropSelectedCodesStr As String = ""

        ''' <summary>
        ''' Each call queries the accounts again, builds a throwaway form and blocks until it
        ''' closes. The result is left in PropSelectedCodesStr.
        ''' </summary>
        Public Sub ShowDialog()
            ' The query runs before anything is shown, so a failing query throws without a dialog.
            ' Rows are sorted by act_name, which sets the list order.
            Dim Accounts As DataTable = ClsGlobalBase.ClsLogicGlobal.PropLogicDB.ExecuteQuery("SELECT act_code, act_name FROM Accounts ORDER BY act_name")
            Using Dialog As New Form With {.Text = "Select Accounts", .ClientSize = New Size(360, 420), .StartPosition = FormStartPosition.CenterParent, .MinimizeBox = False, .MaximizeBox = False}
                ' When AllowMultSel is False, only one row can be picked, so the result holds at
                ' most one code.
                Dim List As New ListBox With {.Dock = DockStyle.Fill, .DataSource = Accounts, .DisplayMember = "act_name", .ValueMember = "act_code",
                    .SelectionMode = If(AllowMultSel, SelectionMode.MultiExtended, SelectionMode.One)}
                Dim Buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
                Dim Ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
                ' With right-to-left flow, the first control added sits rightmost: Cancel on the
                ' right, OK to its left.
                Buttons.Controls.AddRange({New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}, Ok})
                Dialog.Controls.AddRange({List, Buttons})
                Dialog.AcceptButton = Ok
                ' Cleared first, so a cancelled or closed dialog leaves "" rather than the
                ' previous pick.
                PropSelectedCodesStr = ""
                If Dialog.ShowDialog = DialogResult.OK Then
                    ' SelectedItems follows list order, which is name order. Picking code 15
                    ' (named "Bank") and code 12 (named "Cash") gives "15,12". Pressing OK with
                    ' nothing selected gives "".
                    PropSelectedCodesStr = String.Join(",", List.SelectedItems.Cast(Of DataRowView).Select(Function(r) r("act_code")))
                End If
            End Using
        End Sub
    End Class

End Namespace
