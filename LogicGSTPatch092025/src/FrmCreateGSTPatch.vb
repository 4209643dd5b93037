' Opens connections when the form loads, then builds a GST patch data set from the chosen account
' codes, the item group level and the print config codes when Finish is clicked. The accounts come
' from a multi-select search dialog that opens when the checkbox is ticked, and they are kept in a
' shared string. Finish does nothing unless the box is ticked and that string is non-empty.
Imports System.Windows.Forms
Imports Logic.NET.Shared.SharedMethods
Imports Logic.NET.UI.Wrapper.Sales
Imports Logic.NET.Win.Base
Public Class FrmCreateGSTPatch

    Private WithEvents ObjClassGSTPatch As ClassGSTPatch

    Private WithEvents _FrmAccountSearchList As NET.SearchForms.ClassUIAccountSelection

    ''' <summary>
    ''' Reset on every checkbox change, so unticking the box discards any earlier selection.
    ''' </summary>
    Dim VarSelectedAccounts As String = ""


    Private Sub FrmCreateGSTPatch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            OpenConnections()
            Me.Text = "LOGIC GST Patch" & " [" & ClsLOGICGlobal.PropClsCompanyDetails.CompanyName & "]"

        Catch ex As Exception
            DisplayError(ex)
        End Try

    End Sub

    Private Sub chkAccountsSearch_CheckedChanged(sender As Object, e As EventArgs) Handles chkAccountsSearch.CheckedChanged
        Try
            VarSelectedAccounts = ""
            If chkAccountsSearch.Checked = True Then
                _FrmAccountSearchList = New NET.SearchForms.ClassUIAccountSelection(ClsGlobalBaseShared)

                With _FrmAccountSearchList
                    .AllowMultSel = True
                    .ShowDialog()
                    VarSelectedAccounts = .PropSelectedCodesStr
                End With
                ' Unticking here raises this handler again, which clears the string and skips the
                ' dialog.
                If VarSelectedAccounts.Trim = "" Then chkAccountsSearch.Checked = False
            End If
        Catch ex As Exception
            DisplayError(ex)
        End Try
    End Sub

    Private Sub btnFinish_Click(sender As Object, e As EventArgs) Handles btnFinish.Click
        Try
            If chkAccountsSearch.Checked = True AndAlso VarSelectedAccounts.Trim <> "" Then
                ' Val gives 0 for non-numeric text, so blank or zero levels return without any
                ' message.
                If Val(txtItemGrpLevel.Text) <= 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor


                ObjClassGSTPatch = New ClassGSTPatch()
                ObjClassGSTPatch.CreatePatchDataSet(VarSelectedAccounts, CShort(txtItemGrpLevel.Text), txtPrintConfigCodes.Text)
                MsgBox("Done")
            End If
        Catch ex As Exception
            DisplayError(ex)
        Finally
            ' Runs on every exit path, including the early Exit Sub that happens before the wait
            ' cursor is set.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
