' Drives a supervisor-only wizard that sets up GST tax groups for the logged-in company across the
' pages of TabControlMain. The form collects choices in combo boxes and list views and checks
' them. It then hands the chosen region codes to ObjClassGSTPatch through its Var* fields and
' calls that object's save or copy method, and ClassGSTPatch reports back through its ShowMessage
' event. Pages are filled only when reached with Next, through TabIndexChangedCustom, and the
' region fields must be set before SaveGSTTaxGroups or CopyGSTTaxGroups is called. VarInProgress
' and VarDoNotInvoke are shared flags that stop event handlers from acting during an operation or
' during rebinding.
Imports Logic.NET.[Shared].SharedMethods

Public Class frmGSTPatch
    ''' <summary>
    ''' Created in the Load handler only after the supervisor check passes. Every page and button
    ''' uses this one instance, so region codes set on it persist between steps until
    ''' RefreshGSTTaxRegions or RefreshExistingTaxRegions zeroes some of them.
    ''' </summary>
    Private WithEvents ObjClassGSTPatch As ClassGSTPatch

    ''' <summary>
    ''' True while a save or copy runs. btnExit_Click and btnCopyExistingTaxGroups_Click do nothing
    ''' while it is set, and each operation clears it in its Finally block.
    ''' </summary>
    Dim VarInProgress As Boolean = False
    ''' <summary>
    ''' Group level chosen on the tax-groups page, or read from cmbPreviousItemTaxGrpLevel during a
    ''' copy. RefreshGSTTaxGroups resets it to 0 each time it runs.
    ''' </summary>
    Dim VarAllocatedGroupLevel As Short = 0
    ''' <summary>
    ''' Target level for a copy. It is set only after CheckIfGroupLevelFree accepts the level chosen
    ''' in cmbGroupLevelNew.
    ''' </summary>
    Dim VarAllocatedGroupLevelNew As Short = 0
    ''' <summary>
    ''' Set while TabIndexChangedCustom rebinds the level combos, so that
    ''' cmbPreviousItemTaxGrpLevel_SelectedIndexChanged ignores the events the rebinding raises. The
    ''' Finally block there always resets it.
    ''' </summary>
    Dim VarDoNotInvoke As Boolean = False


    ''' <summary>
    ''' Checks the login, titles the form and creates the patch object. Next is enabled only when
    ''' GetGSTPatchFile returns True, so otherwise the wizard cannot advance.
    ''' </summary>
    Private Sub frmGSTPatch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            OpenConnections()
            ' A non-supervisor gets an error and the form closes before ObjClassGSTPatch is
            ' created. Exit Sub stops the rest of the setup from running on the closing form.
            If Not ClsLOGICGlobal.IsSupervisorUser Then
                MessageBox.Show("Supervisor LogIn Required To Run This Patch.", "Invalid LogIn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                Exit Sub
            End If
            ' Next stays disabled unless the patch file check below succeeds. An exception from
            ' any later step also leaves it disabled.
            btnNext.Enabled = False

            Me.Text = "LOGIC GST Patch [September 2025] " & "[" & ClsLOGICGlobal.PropClsCompanyDetails.CompanyName & "]"

            ObjClassGSTPatch = New ClassGSTPatch
            lblLoginInfo.Text = "You Are Login In [" & ClsLOGICGlobal.PropClsCompanyDetails.CompanyName & "(" & ClsLOGICGlobal.Cod_BranchName & ")" & " ]"
            lblLoginInfo.Text &= vbNewLine & "Please change Login if You want to Run GST Patches On Another Company"

            If ObjClassGSTPatch.GetGSTPatchFile = True Then btnNext.Enabled = True

        Catch ex As Exception
            DisplayError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Moves one page forward, loads that page through TabIndexChangedCustom and, when 30 levels
    ''' are listed, preselects the existing level. Back is enabled at once because any forward move
    ''' leaves a page behind.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Try
            btnBack.Enabled = True
            ' On the last page nothing moves and no page is reloaded.
            If TabControlMain.SelectedIndex < (TabControlMain.TabCount - 1) Then

                TabControlMain.SelectedIndex = TabControlMain.SelectedIndex + 1

                ' The index is passed in, but the page to load is read from TabControlMain itself.
                TabIndexChangedCustom(TabControlMain.SelectedIndex)

                ' The index below is computed as 30 minus the level, which needs a list of exactly
                ' 30 entries. The combo has just been rebound only when the copy page was entered.
                ' On other pages this count is whatever the combo last held.
                If cmbPreviousItemTaxGrpLevel.Items.Count = 30 Then

                    ' Reads Level_h of the first group the join returns that has rows in
                    ' Group_Taxes, which is a level already holding tax groups.
                    Dim VarSelectQuery As String = "SELECT TOP 1 Group_Mst.Level_h FROM Group_Mst, Group_Taxes  WHERE Group_Mst.Group_Code = Group_Taxes.Group_Code "
                    ' Appending an empty string turns a Nothing or DBNull result into text, so Val
                    ' gives 0 instead of throwing.
                    Dim VarFilledGroupsLevel As Double = Val(DbLogicDb.ExecuteScaler(VarSelectQuery) & "")

                    ' Example: level 25 selects index 5, and level 30 selects index 0.
                    ' VarDoNotInvoke was already reset in TabIndexChangedCustom's Finally, so this
                    ' selection fires the SelectedIndexChanged handler, which fills
                    ' lstExistingTaxGroups for that level. A result of 0 leaves the combo
                    ' unselected.
                    If VarFilledGroupsLevel > 0 Then cmbPreviousItemTaxGrpLevel.SelectedIndex = IIf(VarFilledGroupsLevel = 30, 0, 30 - VarFilledGroupsLevel)

                End If

            End If

            ' Next is disabled on the last page, so Finish is the only way on from there.
            If TabControlMain.SelectedIndex = TabControlMain.TabCount - 1 Then btnNext.Enabled = False

        Catch ex As Exception
            DisplayError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only moves back a page. Unlike Next it does not reload the page, so its controls keep their
    ''' last state. Next is re-enabled because there is now a page ahead.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Try
            btnNext.Enabled = True
            If TabControlMain.SelectedIndex > 0 Then TabControlMain.SelectedIndex = TabControlMain.SelectedIndex - 1
            If TabControlMain.SelectedIndex = 0 Then btnBack.Enabled = False
        Catch ex As Exception
            DisplayError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the page that has just become selected, matching its Name without regard to case.
    ''' Pages not listed in the Select Case get no loading. The wait cursor and VarDoNotInvoke are
    ''' undone in Finally even when loading throws.
    ''' </summary>
    Private Sub TabIndexChangedCustom(ByVal paraIndex As Short)
        Try
            Me.Cursor = Cursors.WaitCursor

            Select Case UCase(TabControlMain.TabPages(TabControlMain.SelectedIndex).Name)

                Case UCase("tpCopyTaxGroups")

                    ' Blocks cmbPreviousItemTaxGrpLevel_SelectedIndexChanged while both level
                    ' combos are rebound. Without it, clearing and rebinding would trigger
                    ' RefreshExistingGSTTaxGroups in the middle of the rebind.
                    VarDoNotInvoke = True

                    ' DataSource is cleared before Items.Clear because a bound ComboBox does not
                    ' allow its Items collection to be changed directly.
                    cmbPreviousItemTaxGrpLevel.DataSource = Nothing
                    cmbPreviousItemTaxGrpLevel.Items.Clear()
                    cmbPreviousItemTaxGrpLevel.DataSource = ObjClassGSTPatch.GetUnusedGroupsLevels
                    cmbPreviousItemTaxGrpLevel.DisplayMember = "Level_Name"
                    cmbPreviousItemTaxGrpLevel.ValueMember = "Grp_Level"
                    ' With no selection at the start, the existing level is picked by the user or
                    ' by the preselection in btnNext_Click.
                    cmbPreviousItemTaxGrpLevel.SelectedIndex = -1

                    cmbGroupLevelNew.DataSource = Nothing
                    cmbGroupLevelNew.Items.Clear()

                    cmbGroupLevelNew.DataSource = ObjClassGSTPatch.GetUnusedGroupsLevels
                    cmbGroupLevelNew.DisplayMember = "Level_Name"
                    cmbGroupLevelNew.ValueMember = "Grp_Level"
                    cmbGroupLevelNew.SelectedIndex = -1

                    ' The existing-groups list is emptied here and filled only once a previous
                    ' level is selected.
                    lstExistingTaxGroups.Items.Clear()
                    RefreshExistingTaxRegions()

                Case UCase("tpTaxGroups")
                    ' The region combos are filled and given their default selections before the
                    ' group list is rebuilt.
                    RefreshGSTTaxRegions()

                    btnSaveTaxGroups.Enabled = True
                    RefreshGSTTaxGroups()
                ' Entering the last page runs the completion check at once. btnFinish lets the
                ' user run it again.
                Case UCase("tpFinish")
                    btnFinish.Enabled = True
                    InvokeFinished()

            End Select

        Catch ex As Exception
            DisplayError(ex)
        Finally
            VarDoNotInvoke = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Fills lstExistingTaxGroups with the groups at the level selected in
    ''' cmbPreviousItemTaxGrpLevel that have Level_v of 1 and rows in Group_Taxes, ordered by
    ''' Group_Code. Every row starts checked. Its Name holds K plus Group_Code, which
    ''' CopyItemGSTGroupToNewLevel strips back to the code. With no level selected, Val yields 0 and
    ''' the query asks for Level_h = 0.
    ''' </summary>
    Private Sub RefreshExistingGSTTaxGroups()

        lstExistingTaxGroups.Items.Clear()
        Dim VarSelectQuery As String = "SELECT Group_Mst.Group_Code, Group_Mst.Group_Name, Group_Mst.Level_h FROM Group_Mst, Group_Taxes  WHERE Group_Mst.Group_Code = Group_Taxes.Group_Code AND Group_Mst.Level_v=1 AND Group_Mst.Level_h = " & Val(cmbPreviousItemTaxGrpLevel.SelectedValue & "") & "" & " Order By Group_Mst.Group_Code "

        Dim DtGSTGroups As DataTable = DbLogicDb.ExecuteQuery(VarSelectQuery)

        ' A Nothing result leaves the list empty after the Clear above.
        If DtGSTGroups IsNot Nothing Then
            For Each DtRow As DataRow In DtGSTGroups.Rows
                Dim NewListItem As New ListViewItem
                With lstExistingTaxGroups
                    NewListItem.Name = "K" & DtRow.Item("Group_Code")
                    NewListItem.Text = DtRow.Item("Group_Name")
                    NewListItem.SubItems.Add("At Level " & (DtRow.Item("Level_h")))
                    NewListItem.Checked = True
                End With

                lstExistingTaxGroups.Items.Add(NewListItem)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds lstTaxGroups from the Group_Mst rows returned by GetMasterTableTable. A group for
    ''' which CheckIfGSTTaxGroupsExist returns rows is checked and marked At Level n; any other
    ''' group is marked Not Defined. The method also rebinds cmbGroupLevel. It is called on entering
    ''' the page and after each successful save, so the list shows the saved state.
    ''' </summary>
    Private Sub RefreshGSTTaxGroups()

        Dim DtGSTGroups As New DataTable
        lstTaxGroups.Items.Clear()

        cmbGroupLevel.DataSource = Nothing
        cmbGroupLevel.Items.Clear()

        Dim VarTrue As Boolean = False
        Dim VarLevel As Short = 0
        Dim VarDifferentLevel As Boolean = False

        ' Cleared so that a level chosen earlier is not reused. btnSaveTaxGroups_Click sets it
        ' again from cmbGroupLevel.
        VarAllocatedGroupLevel = 0
        DtGSTGroups = ObjClassGSTPatch.GetMasterTableTable("Group_Mst")
        cmbGroupLevel.DataSource = ObjClassGSTPatch.GetUnusedGroupsLevels
        cmbGroupLevel.DisplayMember = "Level_Name"
        cmbGroupLevel.ValueMember = "Grp_Level"
        cmbGroupLevel.SelectedIndex = -1

        If cmbGroupLevel.Items.Count = 30 Then

            ' Unlike btnNext_Click, this query orders by Group_Taxes.Code, so the tax group with
            ' the lowest code decides the preselected level.
            Dim VarSelectQuery As String = "SELECT TOP 1 Group_Mst.Level_h FROM Group_Mst, Group_Taxes  WHERE Group_Mst.Group_Code = Group_Taxes.Group_Code ORDER BY Group_Taxes.Code "
            Dim VarFilledGroupsLevel As Double = Val(DbLogicDb.ExecuteScaler(VarSelectQuery) & "")

            ' Same 30-minus-level mapping as in btnNext_Click: level 28 selects index 2, and level
            ' 30 selects index 0. A 0 from an empty result leaves the combo unselected.
            If VarFilledGroupsLevel > 0 Then cmbGroupLevel.SelectedIndex = IIf(VarFilledGroupsLevel = 30, 0, 30 - VarFilledGroupsLevel)

        End If

        If DtGSTGroups IsNot Nothing Then
            For Each DtRow As DataRow In DtGSTGroups.Rows

                Dim NewListItem As New ListViewItem
                Dim DtItemGroup As DataTable

                With lstTaxGroups
                    ' The key is K plus Group_Code. btnSaveTaxGroups_Click removes the K to
                    ' rebuild the code list.
                    NewListItem.Name = "K" & DtRow.Item("Group_Code")
                    NewListItem.Text = DtRow.Item("Group_Name")
                End With

                'fill all Item groups that are already defined for GST in Tax_Groups table
                DtItemGroup = ObjClassGSTPatch.CheckIfGSTTaxGroupsExist((DtRow.Item("Group_Name") & "").Trim)
                ' The level shown is taken from the first row CheckIfGSTTaxGroupsExist returns for
                ' this group name.
                If DtItemGroup IsNot Nothing AndAlso DtItemGroup.Rows.Count > 0 Then

                    ' VarDifferentLevel becomes True when this group's level differs from the
                    ' level recorded for an earlier defined group. VarLevel stays 0 until the
                    ' first defined group, so that group never sets it.
                    If VarLevel > 0 Then If Not VarLevel = CShort(DtItemGroup.Rows(0).Item("Level_h")) Then VarDifferentLevel = True

                    VarTrue = True
                    NewListItem.SubItems.Add("At Level " & CShort(DtItemGroup.Rows(0).Item("Level_h")))
                    NewListItem.Checked = True
                    'Select the Level all GST Tax group are defined for
                    VarLevel = CShort(DtItemGroup.Rows(0).Item("Level_h"))
                Else
                    NewListItem.SubItems.Add("Not Defined")
                End If

                lstTaxGroups.Items.Add(NewListItem)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Validates the four region choices and the level, and passes the region codes to
    ''' ObjClassGSTPatch. It then calls SaveGSTTaxGroups with the codes of listed groups named in
    ''' RequireTaxGroups. The Finally block always resets the cursor, clears VarInProgress and
    ''' focuses Next, including on the early exits.
    ''' </summary>
    Private Sub btnSaveTaxGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveTaxGroups.Click

        Dim VarTaxGroupsList As String = ""
        ' Only listed groups whose trimmed name matches one of these four texts exactly, case
        ' included, are saved. The check boxes in lstTaxGroups are not consulted.
        Dim RequireTaxGroups As New List(Of String)
        RequireTaxGroups.Add("GST 5%")
        RequireTaxGroups.Add("GST 18%")
        RequireTaxGroups.Add("GST 40%")
        RequireTaxGroups.Add("GST APPAREL")

        Try
            ' Set inside the Try, so the Finally block below always clears it.
            VarInProgress = True

            ' Each of the four region combos must have a selection. Exit Sub still runs the
            ' Finally block below.
            If cmbCGSTSGST.SelectedIndex < 0 Then
                MessageBox.Show("Invalid GST Tax Regions Selection...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbCGSTSGST.CanFocus Then cmbCGSTSGST.Focus()
                Exit Sub
            End If

            If cmbIGST.SelectedIndex < 0 Then
                MessageBox.Show("Invalid GST Tax Regions Selection...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbIGST.CanFocus Then cmbIGST.Focus()
                Exit Sub
            End If
            If cmbCGSTSGST_Incl.SelectedIndex < 0 Then
                MessageBox.Show("Invalid GST Tax Regions Selection...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbCGSTSGST_Incl.CanFocus Then cmbCGSTSGST_Incl.Focus()
                Exit Sub
            End If

            If cmbIGST_Incl.SelectedIndex < 0 Then
                MessageBox.Show("Invalid GST Tax Regions Selection...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbIGST_Incl.CanFocus Then cmbIGST_Incl.Focus()
                Exit Sub
            End If

            ' These six comparisons cover every pair of the four combos, so all four regions must
            ' have different codes. Exit Try goes to the Finally block without focusing any combo.
            If Val(cmbCGSTSGST.SelectedValue & "") = Val(cmbIGST.SelectedValue & "") Then
                MessageBox.Show("Invalid GST Tax Regions Selection...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Try
            End If

            If Val(cmbCGSTSGST.SelectedValue & "") = Val(cmbCGSTSGST_Incl.SelectedValue & "") Then
                MessageBox.Show("Invalid GST Tax Regions Selection...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Try
            End If

            If Val(cmbCGSTSGST.SelectedValue & "") = Val(cmbIGST_Incl.SelectedValue & "") Then
                MessageBox.Show("Invalid GST Tax Regions Selection...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Try
            End If

            If Val(cmbIGST.SelectedValue & "") = Val(cmbCGSTSGST_Incl.SelectedValue & "") Then
                MessageBox.Show("Invalid GST Tax Regions Selection...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Try
            End If

            If Val(cmbIGST.SelectedValue & "") = Val(cmbIGST_Incl.SelectedValue & "") Then
                MessageBox.Show("Invalid GST Tax Regions Selection...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Try
            End If

            If Val(cmbCGSTSGST_Incl.SelectedValue & "") = Val(cmbIGST_Incl.SelectedValue & "") Then
                MessageBox.Show("Invalid GST Tax Regions Selection...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Try
            End If

            ' A code is handed over only from an enabled combo with a positive value. Otherwise
            ' the field on ObjClassGSTPatch keeps whatever value it last held.
            If cmbCGSTSGST.Enabled AndAlso Val(cmbCGSTSGST.SelectedValue & "") > 0 Then
                ObjClassGSTPatch.VarCGSTSGSTCode = cmbCGSTSGST.SelectedValue
            End If
            If cmbIGST.Enabled AndAlso Val(cmbIGST.SelectedValue & "") > 0 Then ObjClassGSTPatch.VarIGSTCode = cmbIGST.SelectedValue

            If cmbCGSTSGST_Incl.Enabled AndAlso Val(cmbCGSTSGST_Incl.SelectedValue & "") > 0 Then
                ObjClassGSTPatch.VarCGSTSGSTCode_Incl = cmbCGSTSGST_Incl.SelectedValue
            End If
            If cmbIGST_Incl.Enabled AndAlso Val(cmbIGST_Incl.SelectedValue & "") > 0 Then ObjClassGSTPatch.VarIGSTCode_Incl = cmbIGST_Incl.SelectedValue


            Me.Cursor = Cursors.WaitCursor
            ' Disabled before the level check. It is enabled again when a check below fails, or on
            ' re-entering the page.
            btnSaveTaxGroups.Enabled = False

            ' Example: a selected value of 12 sets level 12. An empty selection gives Val 0, which
            ' stops here with the button enabled again.
            If Val(cmbGroupLevel.SelectedValue & "") > 0 Then
                VarAllocatedGroupLevel = Val(cmbGroupLevel.SelectedValue & "")
            Else
                MessageBox.Show("Invalid GST Group Level...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbGroupLevel.CanFocus Then cmbGroupLevel.Focus()
                btnSaveTaxGroups.Enabled = True
                Exit Sub
            End If

            ' The level is already known to be positive here, so this block runs whenever the list
            ' has items. An empty list saves nothing and shows no message.
            If lstTaxGroups.Items.Count > 0 AndAlso VarAllocatedGroupLevel > 0 Then

                For VarCount As Integer = 0 To lstTaxGroups.Items.Count - 1
                    Dim VarGroupName As String = lstTaxGroups.Items(VarCount).Text.Trim
                    If RequireTaxGroups.Contains(VarGroupName) Then
                        Dim VarKey As String = lstTaxGroups.Items(VarCount).Name
                        If Not VarTaxGroupsList.Trim = "" Then VarTaxGroupsList &= ","
                        ' Replace removes every K from the key. Example: required items keyed K4
                        ' and K9 give 4,9.
                        VarTaxGroupsList &= VarKey.Replace("K", "")
                    End If
                Next

                ' Reached when none of the required names is listed: an error is shown, the button
                ' is enabled again and nothing is saved.
                If VarTaxGroupsList.Trim = "" Then
                    MessageBox.Show("No Tax Group Selected.", "Invalid Selection", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    btnSaveTaxGroups.Enabled = True
                    Exit Sub
                End If

                ' Groups are saved at the chosen level with the region codes set above. The
                ' refresh then shows their new status.
                ObjClassGSTPatch.SaveGSTTaxGroups(VarAllocatedGroupLevel, VarTaxGroupsList)
                RefreshGSTTaxGroups()
            End If

        Catch ex As Exception
            DisplayError(ex)
        Finally
            Me.Cursor = Cursors.Default
            VarInProgress = False
            btnNext.Focus()
        End Try

    End Sub

    ''' <summary>
    ''' Validates the copy page and, if every check passes, copies the checked existing tax groups
    ''' from the previous level to a new level. Each failed check shows a message and returns False.
    ''' An empty existing list returns False without a message. The existing region codes are stored
    ''' on ObjClassGSTPatch before the new regions are checked. New tax regions can be saved before
    ''' a later region type fails.
    ''' </summary>
    Private Function CopyItemGSTGroupToNewLevel() As Boolean

        Dim VarExistingTaxGroups As String = ""

        ' Default result. It stays in place when the copy itself does not succeed.
        CopyItemGSTGroupToNewLevel = False

        If Val(cmbGroupLevelNew.SelectedValue & "") > 0 Then
            ' CheckIfGroupLevelFree must accept the target level. A level it rejects ends the copy
            ' here.
            If Not ObjClassGSTPatch.CheckIfGroupLevelFree(cmbGroupLevelNew.SelectedValue) Then
                MessageBox.Show("Item Already Allocated in Item Group Level " & cmbGroupLevelNew.SelectedValue & "", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbGroupLevelNew.CanFocus Then cmbGroupLevelNew.Focus()
                Return False
            Else
                VarAllocatedGroupLevelNew = Val(cmbGroupLevelNew.SelectedValue & "")
            End If
        Else
            MessageBox.Show("Invalid New GST Group Level...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
            If cmbGroupLevelNew.CanFocus Then cmbGroupLevelNew.Focus()
            Return False
        End If


        If lstExistingTaxGroups.Items.Count > 0 AndAlso VarAllocatedGroupLevelNew > 0 Then

            ' Source level. It reuses VarAllocatedGroupLevel, which the tax-groups page also
            ' writes.
            If Val(cmbPreviousItemTaxGrpLevel.SelectedValue & "") > 0 Then
                VarAllocatedGroupLevel = Val(cmbPreviousItemTaxGrpLevel.SelectedValue & "")
            Else
                MessageBox.Show("Invalid Existing GST Group Level...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbPreviousItemTaxGrpLevel.CanFocus Then cmbPreviousItemTaxGrpLevel.Focus()
                Return False
            End If

            ' Unlike the save page, here the check boxes decide which groups are copied, and
            ' chkSelUnSelGroups toggles them all. Example: checked items K3 and K7 give 3,7.
            For VarCount As Integer = 0 To lstExistingTaxGroups.Items.Count - 1
                If lstExistingTaxGroups.Items(VarCount).Checked Then
                    Dim VarKey As String = lstExistingTaxGroups.Items(VarCount).Name
                    If Not VarExistingTaxGroups.Trim = "" Then VarExistingTaxGroups &= ","
                    VarExistingTaxGroups &= VarKey.Replace("K", "")
                End If
            Next

            If VarExistingTaxGroups.Trim = "" Then
                MessageBox.Show("No Existing Tax Group Selected.", "Invalid Selection", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' All four existing-region combos must be selected and, by the six pairwise
            ' comparisons that follow, must all be different.
            If cmbCGSTSGSTExisting.SelectedIndex < 0 Then
                MessageBox.Show("Invalid Existing CGST Tax Regions Selection...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbCGSTSGSTExisting.CanFocus Then cmbCGSTSGSTExisting.Focus()
                Return False
            End If

            If cmbIGSTExisting.SelectedIndex < 0 Then
                MessageBox.Show("Invalid Existing IGST Tax Regions Selection...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbIGSTExisting.CanFocus Then cmbIGSTExisting.Focus()
                Return False
            End If
            If cmbCGSTSGST_Incl_Existing.SelectedIndex < 0 Then
                MessageBox.Show("Invalid Existing CGST INCL. Tax Regions Selection...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbCGSTSGST_Incl_Existing.CanFocus Then cmbCGSTSGST_Incl_Existing.Focus()
                Return False
            End If

            If cmbIGST_Incl_Existing.SelectedIndex < 0 Then
                MessageBox.Show("Invalid Existing IGST INCL. Tax Regions Selection...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbIGST_Incl_Existing.CanFocus Then cmbIGST_Incl_Existing.Focus()
                Return False
            End If

            If Val(cmbCGSTSGSTExisting.SelectedValue & "") = Val(cmbIGSTExisting.SelectedValue & "") Then
                MessageBox.Show("Invalid GST Tax Regions Selection...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If Val(cmbCGSTSGSTExisting.SelectedValue & "") = Val(cmbCGSTSGST_Incl_Existing.SelectedValue & "") Then
                MessageBox.Show("Invalid GST Tax Regions Selection...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If Val(cmbCGSTSGSTExisting.SelectedValue & "") = Val(cmbIGST_Incl_Existing.SelectedValue & "") Then
                MessageBox.Show("Invalid GST Tax Regions Selection...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If Val(cmbIGSTExisting.SelectedValue & "") = Val(cmbCGSTSGST_Incl_Existing.SelectedValue & "") Then
                MessageBox.Show("Invalid GST Tax Regions Selection...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If Val(cmbIGSTExisting.SelectedValue & "") = Val(cmbIGST_Incl_Existing.SelectedValue & "") Then
                MessageBox.Show("Invalid GST Tax Regions Selection...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If Val(cmbCGSTSGST_Incl_Existing.SelectedValue & "") = Val(cmbIGST_Incl_Existing.SelectedValue & "") Then
                MessageBox.Show("Invalid GST Tax Regions Selection...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            ' Existing region codes go into the same fields the tax-groups page uses and replace
            ' any values left from there.
            If cmbCGSTSGSTExisting.Enabled AndAlso Val(cmbCGSTSGSTExisting.SelectedValue & "") > 0 Then
                ObjClassGSTPatch.VarCGSTSGSTCode = cmbCGSTSGSTExisting.SelectedValue
            End If
            If cmbIGSTExisting.Enabled AndAlso Val(cmbIGSTExisting.SelectedValue & "") > 0 Then ObjClassGSTPatch.VarIGSTCode = cmbIGSTExisting.SelectedValue

            If cmbCGSTSGST_Incl_Existing.Enabled AndAlso Val(cmbCGSTSGST_Incl_Existing.SelectedValue & "") > 0 Then
                ObjClassGSTPatch.VarCGSTSGSTCode_Incl = cmbCGSTSGST_Incl_Existing.SelectedValue
            End If
            If cmbIGST_Incl_Existing.Enabled AndAlso Val(cmbIGST_Incl_Existing.SelectedValue & "") > 0 Then
                ObjClassGSTPatch.VarIGSTCode_Incl = cmbIGST_Incl_Existing.SelectedValue
            End If

            'New tax regions
            If Val(cmbGroupLevelNew.SelectedValue & "") = Val(cmbPreviousItemTaxGrpLevel.SelectedValue & "") Then
                ' Both levels are already known to be positive here, and copying a level onto
                ' itself is rejected.
                MessageBox.Show("New Item GST Group Level Can't be Same As Existing Item GST Group Level...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbGroupLevelNew.CanFocus Then cmbGroupLevelNew.Focus()
                Return False
            End If

            ' The four new-region combos follow the same rules as the existing ones: each must be
            ' selected, and all must be different.
            If cmbCGSTSGSTNew.SelectedIndex < 0 Then
                MessageBox.Show("Invalid GST Tax Regions Selection [NEW]...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbCGSTSGSTNew.CanFocus Then cmbCGSTSGSTNew.Focus()
                Return False
            End If

            If cmbIGSTNew.SelectedIndex < 0 Then
                MessageBox.Show("Invalid GST Tax Regions Selection [NEW]...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbIGSTNew.CanFocus Then cmbIGSTNew.Focus()
                Return False
            End If
            If cmbCGSTSGST_InclNew.SelectedIndex < 0 Then
                MessageBox.Show("Invalid GST Tax Regions Selection [NEW]...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbCGSTSGST_InclNew.CanFocus Then cmbCGSTSGST_InclNew.Focus()
                Return False
            End If

            If cmbIGST_InclNew.SelectedIndex < 0 Then
                MessageBox.Show("Invalid GST Tax Regions Selection [NEW]...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbIGST_InclNew.CanFocus Then cmbIGST_InclNew.Focus()
                Return False
            End If

            If Val(cmbCGSTSGSTNew.SelectedValue & "") = Val(cmbIGSTNew.SelectedValue & "") Then
                MessageBox.Show("Invalid GST Tax Regions Selection [NEW]...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If Val(cmbCGSTSGSTNew.SelectedValue & "") = Val(cmbCGSTSGST_InclNew.SelectedValue & "") Then
                MessageBox.Show("Invalid GST Tax Regions Selection [NEW]...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If Val(cmbCGSTSGSTNew.SelectedValue & "") = Val(cmbIGST_InclNew.SelectedValue & "") Then
                MessageBox.Show("Invalid GST Tax Regions Selection [NEW]...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If Val(cmbIGSTNew.SelectedValue & "") = Val(cmbCGSTSGST_InclNew.SelectedValue & "") Then
                MessageBox.Show("Invalid GST Tax Regions Selection [NEW]...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If Val(cmbIGSTNew.SelectedValue & "") = Val(cmbIGST_InclNew.SelectedValue & "") Then
                MessageBox.Show("Invalid GST Tax Regions Selection [NEW]...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If Val(cmbCGSTSGST_InclNew.SelectedValue & "") = Val(cmbIGST_InclNew.SelectedValue & "") Then
                MessageBox.Show("Invalid GST Tax Regions Selection [NEW]...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            'Check if New Tax Regions and Old Regions are different
            If Val(cmbCGSTSGSTNew.SelectedValue & "") = Val(cmbCGSTSGSTExisting.SelectedValue & "") Then
                ' Each new region must also differ from the existing region of the same kind.
                MessageBox.Show("New GST Tax Regions And Existing Tax Region can't be same...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbCGSTSGSTNew.CanFocus Then cmbCGSTSGSTNew.Focus()
                Return False
            End If

            If Val(cmbCGSTSGST_InclNew.SelectedValue & "") = Val(cmbCGSTSGST_Incl_Existing.SelectedValue & "") Then
                MessageBox.Show("New GST Tax Regions And Existing Tax Region can't be same...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbCGSTSGST_InclNew.CanFocus Then cmbCGSTSGST_InclNew.Focus()
                Return False
            End If

            If Val(cmbIGSTNew.SelectedValue & "") = Val(cmbIGSTExisting.SelectedValue & "") Then
                MessageBox.Show("New GST Tax Regions And Existing Tax Region can't be same...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbIGSTNew.CanFocus Then cmbIGSTNew.Focus()
                Return False
            End If
            If Val(cmbIGST_InclNew.SelectedValue & "") = Val(cmbIGST_Incl_Existing.SelectedValue & "") Then
                MessageBox.Show("New GST Tax Regions And Existing Tax Region can't be same...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbIGST_InclNew.CanFocus Then cmbIGST_InclNew.Focus()
                Return False
            End If


            ' Each of the four new region types goes through the same steps.
            ' CheckIfTaxGroupExistForRegions must return True for the chosen code, or the copy
            ' stops. If the combo does not show the fixed name and a region with that name and GST
            ' type already exists, the chosen code is used as it is. Otherwise SaveGSTTaxRegion is
            ' called with the code, name and type, and the code is recorded only if that call
            ' returns True.
            If cmbCGSTSGSTNew.Enabled AndAlso Val(cmbCGSTSGSTNew.SelectedValue & "") > 0 Then

                If Not ObjClassGSTPatch.CheckIfTaxGroupExistForRegions(cmbCGSTSGSTNew.SelectedValue) Then
                    MessageBox.Show("Taxes Already Allocated in Tax Group for CGST/SGST Region " & cmbCGSTSGSTNew.Text & "", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    If cmbCGSTSGSTNew.CanFocus Then cmbCGSTSGSTNew.Focus()
                    Return False
                End If

                'Check and Create New Tax Region - CGST\SGST O
                If cmbCGSTSGSTNew.Text <> "CGST/SGST O" AndAlso ObjClassGSTPatch.CheckIfTaxRegNameExist("CGST/SGST O", 1) Then
                    ObjClassGSTPatch.VarCGSTSGSTCodeNew = cmbCGSTSGSTNew.SelectedValue
                Else
                    ' Reached when the combo already shows CGST/SGST O or when no region of that
                    ' name with type 1 exists. If SaveGSTTaxRegion returns False,
                    ' VarCGSTSGSTCodeNew keeps its earlier value and the copy still continues.
                    If ObjClassGSTPatch.SaveGSTTaxRegion(cmbCGSTSGSTNew.SelectedValue, "CGST/SGST O", 1) = True Then
                        ObjClassGSTPatch.VarCGSTSGSTCodeNew = cmbCGSTSGSTNew.SelectedValue
                    End If
                End If
            Else
                ' A disabled combo or a non-positive value stops the copy here. On the save page
                ' such combos are simply skipped.
                MessageBox.Show("Invalid New Tax Region CGST/SGS ...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbCGSTSGSTNew.CanFocus Then cmbCGSTSGSTNew.Focus()
                Return False
            End If

            ' Same steps for IGST, using GST type 2 and the name IGST O.
            If cmbIGSTNew.Enabled AndAlso Val(cmbIGSTNew.SelectedValue & "") > 0 Then
                'check if tax group sis defined

                If Not ObjClassGSTPatch.CheckIfTaxGroupExistForRegions(cmbIGSTNew.SelectedValue) Then
                    MessageBox.Show("Taxes Already Allocated in Tax Group for IGST Region " & cmbIGSTNew.Text & "", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    If cmbIGSTNew.CanFocus Then cmbIGSTNew.Focus()
                    Return False
                End If
                'Check and Create New Tax Region - IGST O
                If cmbIGSTNew.Text <> "IGST O" AndAlso ObjClassGSTPatch.CheckIfTaxRegNameExist("IGST O", 2) Then
                    ObjClassGSTPatch.VarIGSTCodeNew = cmbIGSTNew.SelectedValue
                Else
                    If ObjClassGSTPatch.SaveGSTTaxRegion(cmbIGSTNew.SelectedValue, "IGST O", 2) = True Then
                        ObjClassGSTPatch.VarIGSTCodeNew = cmbIGSTNew.SelectedValue
                    End If
                End If
            Else
                MessageBox.Show("Invalid New Tax Region IGST ...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbIGSTNew.CanFocus Then cmbIGSTNew.Focus()
                Return False
            End If

            ' Same steps for the inclusive CGST/SGST region, using type 1.
            If cmbCGSTSGST_InclNew.Enabled AndAlso Val(cmbCGSTSGST_InclNew.SelectedValue & "") > 0 Then
                'check if tax group sis defined

                If Not ObjClassGSTPatch.CheckIfTaxGroupExistForRegions(cmbCGSTSGST_InclNew.SelectedValue) Then
                    MessageBox.Show("Taxes Already Allocated in Tax Group for CGST/SGST Inc. Region " & cmbCGSTSGST_InclNew.Text & "", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    If cmbCGSTSGST_InclNew.CanFocus Then cmbCGSTSGST_InclNew.Focus()
                    Return False
                End If

                'Check and Create New Tax Region - CGST/SGST (INCL) O 
                If cmbCGSTSGST_InclNew.Text <> "CGST/SGST (INCL) O" AndAlso ObjClassGSTPatch.CheckIfTaxRegNameExist("CGST/SGST (INCL) O", 1) Then
                    ObjClassGSTPatch.VarCGSTSGSTCode_InclNew = cmbCGSTSGST_InclNew.SelectedValue
                Else
                    If ObjClassGSTPatch.SaveGSTTaxRegion(cmbCGSTSGST_InclNew.SelectedValue, "CGST/SGST (INCL) O", 1) = True Then
                        ObjClassGSTPatch.VarCGSTSGSTCode_InclNew = cmbCGSTSGST_InclNew.SelectedValue
                    End If
                End If
            Else
                MessageBox.Show("Invalid New Tax Region CGST/SGS Inc...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbCGSTSGST_InclNew.CanFocus Then cmbCGSTSGST_InclNew.Focus()
                Return False
            End If

            ' Same steps for the inclusive IGST region, using type 2.
            If cmbIGST_InclNew.Enabled AndAlso Val(cmbIGST_InclNew.SelectedValue & "") > 0 Then
                'check if tax group sis defined

                If Not ObjClassGSTPatch.CheckIfTaxGroupExistForRegions(cmbIGST_InclNew.SelectedValue) Then
                    MessageBox.Show("Taxes Already Allocated in Tax Group for IGST Inc. Region " & cmbIGST_InclNew.Text & "", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    If cmbIGST_InclNew.CanFocus Then cmbIGST_InclNew.Focus()
                    Return False
                End If

                'Check and Create New Tax Region - IGST (INCL) O
                If cmbIGST_InclNew.Text <> "IGST (INCL) O" AndAlso ObjClassGSTPatch.CheckIfTaxRegNameExist("IGST (INCL) O", 2) Then
                    ObjClassGSTPatch.VarIGSTCode_InclNew = cmbIGST_InclNew.SelectedValue
                Else
                    If ObjClassGSTPatch.SaveGSTTaxRegion(cmbIGST_InclNew.SelectedValue, "IGST (INCL) O", 2) = True Then
                        ObjClassGSTPatch.VarIGSTCode_InclNew = cmbIGST_InclNew.SelectedValue
                    End If
                End If
            Else
                MessageBox.Show("Invalid New Tax Region IGST Inc...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If cmbIGST_InclNew.CanFocus Then cmbIGST_InclNew.Focus()
                Return False
            End If
            'All Tax region are checked for new Group...Now Copy Groups
            If ObjClassGSTPatch.CopyGSTTaxGroups(VarAllocatedGroupLevelNew, VarExistingTaxGroups, VarAllocatedGroupLevel) = True Then
                ' Only a True from CopyGSTTaxGroups gives True. Otherwise the function ends with
                ' the False set at its start.
                Return True
            End If
        End If

    End Function


    ''' <summary>
    ''' Shows any text ClassGSTPatch raises through its ShowMessage event as an information box,
    ''' whichever page is active.
    ''' </summary>
    Private Sub ObjClassGSTPatch_ShowMessage(ByVal paraMsg As String) Handles ObjClassGSTPatch.ShowMessage
        MessageBox.Show(paraMsg, "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Runs the completion check again on demand.
    ''' </summary>
    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        InvokeFinished()
    End Sub

    ''' <summary>
    ''' Moves to the last page and asks CheckIfPatchComplete whether setup is done. That call fills
    ''' sb, whose text is shown under the success message. btnFinish is disabled here and enabled
    ''' again only when the finish page is entered through TabIndexChangedCustom.
    ''' </summary>
    Private Sub InvokeFinished()
        Dim sb As New System.Text.StringBuilder
        Try
            Me.Cursor = Cursors.WaitCursor
            btnFinish.Enabled = False
            ' Setting the index directly does not go through TabIndexChangedCustom, so the page is
            ' not reloaded and this method is not entered again.
            TabControlMain.SelectedIndex = TabControlMain.TabCount - 1

            If ObjClassGSTPatch.CheckIfPatchComplete(sb) = True Then
                lblDoneFinish.Text = "Done"
                lblFinishMsg.Text = "GST Setup Completed,To Start Working Please Specify Items Under Below Groups : " & vbNewLine
                lblFinishMsg.Text &= sb.ToString
                lblNextStepMsg.Text = "Now Please Allocate Items To Respective Item Groups And After That Start Billing " & vbNewLine
                lblNextStepMsg.Text &= vbNewLine & "Open Setup --> Setup Items ->> Setup Item Groups "
                lblNextStepMsg.Text &= vbNewLine & "Allocate Items in Above Groups : "
            Else
                lblDoneFinish.Text = "Not Finished"
                lblFinishMsg.Text = "GST Setup is not Completed Properly..."
            End If

        Catch ex As Exception
            DisplayError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Closing is ignored while a save or copy has VarInProgress set.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        If VarInProgress Then Exit Sub
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the help page with the system's default handler. Any exception from the launch is
    ''' ignored.
    ''' </summary>
    Private Sub OpenHelpLink()
        Try
            System.Diagnostics.Process.Start("http://help.example/gsthelp/GSTUSERGUIDE.html")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills the four region combos of the tax-groups page from Tax_Regions. It preselects the
    ''' regions named CGST/SGST, IGST, CGST/SGST (INCL) and IGST (INCL). A missing name leaves that
    ''' combo unselected, which btnSaveTaxGroups_Click rejects. Each combo gets its own DataTable
    ''' from a separate query, because combos bound to one table share a binding position and
    ''' choosing in one would move the others.
    ''' </summary>
    Private Sub RefreshGSTTaxRegions()

        Dim DtGSTTaxRegion As New DataTable
        Dim DtCGSTSGST As New DataTable
        Dim DtIGST As New DataTable
        Dim DtGSTTaxRegion_Incl As New DataTable


        ' Clears region codes left on ObjClassGSTPatch from earlier steps before new choices are
        ' made.
        ObjClassGSTPatch.VarCGSTSGSTCode = 0
        ObjClassGSTPatch.VarIGSTCode = 0
        ObjClassGSTPatch.VarCGSTSGSTCode_Incl = 0
        ObjClassGSTPatch.VarIGSTCodeNew = 0

        cmbCGSTSGST.Enabled = True
        cmbIGST.Enabled = True
        cmbCGSTSGST_Incl.Enabled = True
        cmbIGST_Incl.Enabled = True

        cmbCGSTSGST.DataSource = Nothing
        cmbIGST.DataSource = Nothing
        cmbCGSTSGST_Incl.DataSource = Nothing
        cmbIGST_Incl.DataSource = Nothing

        cmbCGSTSGST.Items.Clear()
        cmbIGST.Items.Clear()
        cmbCGSTSGST_Incl.Items.Clear()
        cmbIGST_Incl.Items.Clear()

        DtGSTTaxRegion = DbLogicDb.ExecuteQuery("SELECT Tax_Reg_Code, Tax_Reg_Name, GST_Type FROM Tax_Regions ORDER BY Tax_Reg_Code")

        ' With no rows the combo stays empty and unbound.
        If DtGSTTaxRegion.Rows.Count > 0 Then
            cmbCGSTSGST.DataSource = DtGSTTaxRegion
            cmbCGSTSGST.DisplayMember = "Tax_Reg_Name"
            cmbCGSTSGST.ValueMember = "Tax_Reg_Code"
            'Existing Tax region
            Dim drCGSTSGST As DataRow = DtGSTTaxRegion.Select("Tax_Reg_Name = 'CGST/SGST'").FirstOrDefault()
            If drCGSTSGST IsNot Nothing Then
                ' Selecting by code makes the combo show the matching name.
                cmbCGSTSGST.SelectedValue = drCGSTSGST("Tax_Reg_Code")
            Else
                cmbCGSTSGST.SelectedIndex = -1
            End If

        End If

        DtCGSTSGST = DbLogicDb.ExecuteQuery("SELECT Tax_Reg_Code, Tax_Reg_Name, GST_Type FROM Tax_Regions  ORDER BY Tax_Reg_Code")

        If DtCGSTSGST.Rows.Count > 0 Then
            cmbIGST.DataSource = DtCGSTSGST
            cmbIGST.DisplayMember = "Tax_Reg_Name"
            cmbIGST.ValueMember = "Tax_Reg_Code"

            Dim drIGST As DataRow = DtCGSTSGST.Select("Tax_Reg_Name = 'IGST'").FirstOrDefault()
            If drIGST IsNot Nothing Then
                cmbIGST.SelectedValue = drIGST("Tax_Reg_Code")
            Else
                cmbIGST.SelectedIndex = -1
            End If

        End If

        DtIGST = DbLogicDb.ExecuteQuery("SELECT Tax_Reg_Code, Tax_Reg_Name, GST_Type FROM Tax_Regions ORDER BY Tax_Reg_Code")

        If DtIGST.Rows.Count > 0 Then
            cmbCGSTSGST_Incl.DataSource = DtIGST
            cmbCGSTSGST_Incl.DisplayMember = "Tax_Reg_Name"
            cmbCGSTSGST_Incl.ValueMember = "Tax_Reg_Code"
            'Existing Tax region
            Dim drIGST As DataRow = DtIGST.Select("Tax_Reg_Name = 'CGST/SGST (INCL)'").FirstOrDefault()
            If drIGST IsNot Nothing Then
                cmbCGSTSGST_Incl.SelectedValue = drIGST("Tax_Reg_Code")
            Else
                cmbCGSTSGST_Incl.SelectedIndex = -1
            End If
        End If

        DtGSTTaxRegion_Incl = DbLogicDb.ExecuteQuery("SELECT Tax_Reg_Code, Tax_Reg_Name, GST_Type FROM Tax_Regions ORDER BY Tax_Reg_Code")

        If DtGSTTaxRegion_Incl.Rows.Count > 0 Then
            cmbIGST_Incl.DataSource = DtGSTTaxRegion_Incl
            cmbIGST_Incl.DisplayMember = "Tax_Reg_Name"
            cmbIGST_Incl.ValueMember = "Tax_Reg_Code"
            Dim drIGST_Inc As DataRow = DtGSTTaxRegion_Incl.Select("Tax_Reg_Name = 'IGST (INCL)'").FirstOrDefault()
            If drIGST_Inc IsNot Nothing Then
                cmbIGST_Incl.SelectedValue = drIGST_Inc("Tax_Reg_Code")
            Else
                cmbIGST_Incl.SelectedIndex = -1
            End If
        End If

    End Sub

    Private Sub btnCopySeries_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If VarInProgress Then Exit Sub
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only PictureBox1, PictureBox5 and PictureBox8 have Handles clauses here that open help.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        OpenHelpLink()
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenHelpLink()
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenHelpLink()
    End Sub

    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenHelpLink()
    End Sub

    Private Sub PictureBox5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox5.Click
        OpenHelpLink()
    End Sub

    Private Sub PictureBox6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenHelpLink()
    End Sub

    Private Sub PictureBox7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenHelpLink()
    End Sub

    Private Sub PictureBox8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox8.Click
        OpenHelpLink()
    End Sub

    ''' <summary>
    ''' Fills the existing-groups list when the user picks a previous level. It is ignored during
    ''' rebinding (VarDoNotInvoke) and when the selection is cleared to -1.
    ''' </summary>
    Private Sub cmbPreviousItemTaxGrpLevel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPreviousItemTaxGrpLevel.SelectedIndexChanged
        If VarDoNotInvoke Then Exit Sub
        If cmbPreviousItemTaxGrpLevel.SelectedIndex < 0 Then Exit Sub
        RefreshExistingGSTTaxGroups()
    End Sub

    ''' <summary>
    ''' Checks or unchecks every existing group at once, which decides what
    ''' CopyItemGSTGroupToNewLevel copies.
    ''' </summary>
    Private Sub chkSelUnSelGroups_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelUnSelGroups.CheckedChanged
        Dim VarCheckValue As Boolean
        Try
            If chkSelUnSelGroups.Checked Then VarCheckValue = True Else VarCheckValue = False

            For i As Integer = 0 To lstExistingTaxGroups.Items.Count - 1
                lstExistingTaxGroups.Items(i).Checked = VarCheckValue
            Next


        Catch ex As Exception
            DisplayError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills both sets of region combos on the copy page from Tax_Regions. The Existing combos
    ''' preselect CGST/SGST, IGST, CGST/SGST (INCL) and IGST (INCL), and the New combos preselect
    ''' the same names ending in O. Each pair shares one query, but the New combo is bound to a Copy
    ''' of the table so the two selections stay independent. The method also zeroes the existing and
    ''' new region codes on ObjClassGSTPatch.
    ''' </summary>
    Private Sub RefreshExistingTaxRegions()

        Dim DtGSTTaxRegion As New DataTable
        Dim DtCGSTSGST As New DataTable
        Dim DtIGST As New DataTable
        Dim DtGSTTaxRegion_Incl As New DataTable

        ObjClassGSTPatch.VarCGSTSGSTCode = 0
        ObjClassGSTPatch.VarIGSTCode = 0
        ObjClassGSTPatch.VarCGSTSGSTCode_Incl = 0
        ObjClassGSTPatch.VarIGSTCodeNew = 0

        cmbCGSTSGSTExisting.Enabled = True
        cmbIGSTExisting.Enabled = True
        cmbCGSTSGST_Incl_Existing.Enabled = True
        cmbIGST_Incl_Existing.Enabled = True

        cmbCGSTSGSTExisting.DataSource = Nothing
        cmbIGSTExisting.DataSource = Nothing
        cmbCGSTSGST_Incl_Existing.DataSource = Nothing
        cmbIGST_Incl_Existing.DataSource = Nothing

        cmbCGSTSGSTExisting.Items.Clear()
        cmbIGSTExisting.Items.Clear()
        cmbCGSTSGST_Incl_Existing.Items.Clear()
        cmbIGST_Incl_Existing.Items.Clear()

        ' New-region codes start at 0. CopyItemGSTGroupToNewLevel sets them only after its checks.
        ObjClassGSTPatch.VarCGSTSGSTCodeNew = 0
        ObjClassGSTPatch.VarIGSTCodeNew = 0
        ObjClassGSTPatch.VarCGSTSGSTCode_InclNew = 0
        ObjClassGSTPatch.VarIGSTCode_InclNew = 0

        cmbCGSTSGSTNew.Enabled = True
        cmbIGSTNew.Enabled = True
        cmbCGSTSGST_InclNew.Enabled = True
        cmbIGST_InclNew.Enabled = True

        cmbCGSTSGSTNew.DataSource = Nothing
        cmbIGSTNew.DataSource = Nothing
        cmbCGSTSGST_InclNew.DataSource = Nothing
        cmbIGST_InclNew.DataSource = Nothing

        cmbCGSTSGSTNew.Items.Clear()
        cmbIGSTNew.Items.Clear()
        cmbCGSTSGST_InclNew.Items.Clear()
        cmbIGST_InclNew.Items.Clear()

        DtGSTTaxRegion = DbLogicDb.ExecuteQuery("SELECT Tax_Reg_Code, Tax_Reg_Name, GST_Type FROM Tax_Regions ORDER BY Tax_Reg_Code")

        If DtGSTTaxRegion.Rows.Count > 0 Then
            cmbCGSTSGSTExisting.DataSource = DtGSTTaxRegion
            cmbCGSTSGSTExisting.DisplayMember = "Tax_Reg_Name"
            cmbCGSTSGSTExisting.ValueMember = "Tax_Reg_Code"

            ' Copy gives this combo its own rows and binding position, so choosing a new region
            ' does not move the existing-region combo.
            cmbCGSTSGSTNew.DataSource = DtGSTTaxRegion.Copy
            cmbCGSTSGSTNew.DisplayMember = "Tax_Reg_Name"
            cmbCGSTSGSTNew.ValueMember = "Tax_Reg_Code"

            ' When no O region exists, the New combo stays unselected and
            ' CopyItemGSTGroupToNewLevel rejects it until the user picks one. The copy can then
            ' create the O region itself through SaveGSTTaxRegion.
            Dim drCGSTSGST As DataRow = DtGSTTaxRegion.Select("Tax_Reg_Name = 'CGST/SGST O'").FirstOrDefault()
            If drCGSTSGST IsNot Nothing Then
                cmbCGSTSGSTNew.SelectedValue = drCGSTSGST("Tax_Reg_Code")
            Else
                cmbCGSTSGSTNew.SelectedIndex = -1
            End If
            'Exist
            Dim drCGSTSGSTExist As DataRow = DtGSTTaxRegion.Select("Tax_Reg_Name = 'CGST/SGST'").FirstOrDefault()
            If drCGSTSGSTExist IsNot Nothing Then
                cmbCGSTSGSTExisting.SelectedValue = drCGSTSGSTExist("Tax_Reg_Code")
            Else
                cmbCGSTSGSTExisting.SelectedIndex = -1
            End If

        End If

        DtCGSTSGST = DbLogicDb.ExecuteQuery("SELECT Tax_Reg_Code, Tax_Reg_Name, GST_Type FROM Tax_Regions  ORDER BY Tax_Reg_Code")

        If DtCGSTSGST.Rows.Count > 0 Then
            cmbIGSTExisting.DataSource = DtCGSTSGST
            cmbIGSTExisting.DisplayMember = "Tax_Reg_Name"
            cmbIGSTExisting.ValueMember = "Tax_Reg_Code"

            cmbIGSTNew.DataSource = DtCGSTSGST.Copy
            cmbIGSTNew.DisplayMember = "Tax_Reg_Name"
            cmbIGSTNew.ValueMember = "Tax_Reg_Code"

            Dim drIGST As DataRow = DtCGSTSGST.Select("Tax_Reg_Name = 'IGST O'").FirstOrDefault()
            If drIGST IsNot Nothing Then
                cmbIGSTNew.SelectedValue = drIGST("Tax_Reg_Code")
            Else
                cmbIGSTNew.SelectedIndex = -1
            End If

            Dim drIGSTExist As DataRow = DtCGSTSGST.Select("Tax_Reg_Name = 'IGST'").FirstOrDefault()
            If drIGSTExist IsNot Nothing Then
                cmbIGSTExisting.SelectedValue = drIGSTExist("Tax_Reg_Code")
            Else
                cmbIGSTExisting.SelectedIndex = -1
            End If

        End If

        DtIGST = DbLogicDb.ExecuteQuery("SELECT Tax_Reg_Code, Tax_Reg_Name, GST_Type FROM Tax_Regions ORDER BY Tax_Reg_Code")

        If DtIGST.Rows.Count > 0 Then
            cmbCGSTSGST_Incl_Existing.DataSource = DtIGST
            cmbCGSTSGST_Incl_Existing.DisplayMember = "Tax_Reg_Name"
            cmbCGSTSGST_Incl_Existing.ValueMember = "Tax_Reg_Code"

            cmbCGSTSGST_InclNew.DataSource = DtIGST.Copy
            cmbCGSTSGST_InclNew.DisplayMember = "Tax_Reg_Name"
            cmbCGSTSGST_InclNew.ValueMember = "Tax_Reg_Code"

            Dim drIGST As DataRow = DtIGST.Select("Tax_Reg_Name = 'CGST/SGST (INCL) O'").FirstOrDefault()
            If drIGST IsNot Nothing Then
                cmbCGSTSGST_InclNew.SelectedValue = drIGST("Tax_Reg_Code")
            Else
                cmbCGSTSGST_InclNew.SelectedIndex = -1
            End If

            Dim drExist As DataRow = DtIGST.Select("Tax_Reg_Name = 'CGST/SGST (INCL)'").FirstOrDefault()
            If drExist IsNot Nothing Then
                cmbCGSTSGST_Incl_Existing.SelectedValue = drExist("Tax_Reg_Code")
            Else
                cmbCGSTSGST_Incl_Existing.SelectedIndex = -1
            End If
        End If

        DtGSTTaxRegion_Incl = DbLogicDb.ExecuteQuery("SELECT Tax_Reg_Code, Tax_Reg_Name, GST_Type FROM Tax_Regions ORDER BY Tax_Reg_Code")

        If DtGSTTaxRegion_Incl.Rows.Count > 0 Then
            cmbIGST_Incl_Existing.DataSource = DtGSTTaxRegion_Incl
            cmbIGST_Incl_Existing.DisplayMember = "Tax_Reg_Name"
            cmbIGST_Incl_Existing.ValueMember = "Tax_Reg_Code"

            cmbIGST_InclNew.DataSource = DtGSTTaxRegion_Incl.Copy
            cmbIGST_InclNew.DisplayMember = "Tax_Reg_Name"
            cmbIGST_InclNew.ValueMember = "Tax_Reg_Code"

            Dim drIncl As DataRow = DtGSTTaxRegion_Incl.Select("Tax_Reg_Name = 'IGST (INCL) O'").FirstOrDefault()
            If drIncl IsNot Nothing Then
                cmbIGST_InclNew.SelectedValue = drIncl("Tax_Reg_Code")
            Else
                cmbIGST_InclNew.SelectedIndex = -1
            End If

            Dim drExist As DataRow = DtGSTTaxRegion_Incl.Select("Tax_Reg_Name = 'IGST (INCL)'").FirstOrDefault()
            If drExist IsNot Nothing Then
                cmbIGST_Incl_Existing.SelectedValue = drExist("Tax_Reg_Code")
            Else
                cmbIGST_Incl_Existing.SelectedIndex = -1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs the copy under VarInProgress, so a second click or Exit during it does nothing. The
    ''' Boolean result of CopyItemGSTGroupToNewLevel is not used here because that method shows its
    ''' own messages.
    ''' </summary>
    Private Sub btnCopyExistingTaxGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyExistingTaxGroups.Click

        Dim VarTaxGroupsList As String = ""

        Try
            If VarInProgress Then Exit Sub
            VarInProgress = True

            Me.Cursor = Cursors.WaitCursor

            CopyItemGSTGroupToNewLevel()


        Catch ex As Exception
            DisplayError(ex)
        Finally
            Me.Cursor = Cursors.Default
            VarInProgress = False
            btnNext.Focus()
        End Try

    End Sub

End Class
