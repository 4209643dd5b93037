Imports System.Windows.Forms
Imports Logic.GSTPatch092025
Imports Logic.NET.Shared
Imports Xunit

''' <summary>The GST patch over the login's databases (run with the other session tests).</summary>
<Collection("Session")>
Public Class GSTPatchTests

    ''' <summary>
    ''' Group names of the reference company in group-code order, 20 to 23; the assertions compare
    ''' against this order.
    ''' </summary>
    Private Shared ReadOnly Names As String() = {"GST 5%", "GST 18%", "GST 40%", "GST APPAREL"}

    ''' <summary>A reference company: tax accounts, the four GST groups at level 2 with taxes on regions 1-4, print configurations 185 and 186.</summary>
    Private Shared Sub ReferenceCompany()
        SessionTests.NewLogin()
        Dim Db = SharedMethods.DbLogicDb
        Exec(Db, "INSERT INTO Accounts (act_code, act_name, act_type) VALUES (11, 'CGST Output', 'T'), (12, 'IGST Output', 'T'), (13, 'Sundry', 'G')",
             "INSERT INTO Rpt_Cfg (Rpt_Code, Rpt_Name, Rpt_Category) VALUES (185, 'GST Invoice', 'PRINT'), (186, 'GST Credit Note', 'PRINT'), (187, 'Other', 'PRINT')")
        ' Group 20 + i gets rate (i + 1) × 2.5 on region 1 against account 11 and rate (i + 1) × 5
        ' on region 2 against account 12. For GST 18% (i = 1) that is 5 and 10.
        For i = 0 To 3
            Db.ExecuteNonQuery("INSERT INTO Group_Mst (group_code, group_name, level_h, level_v) VALUES (@p0, @p1, 2, 1)", 20 + i, Names(i))
            ' The same @p0 serves both rows of the VALUES list.
            Db.ExecuteNonQuery("INSERT INTO Group_Taxes (Group_Code, Tax_Reg_Code, Tax_Rate, Act_Code) VALUES (@p0, 1, @p1, 11), (@p0, 2, @p2, 12)", 20 + i, (i + 1) * 2.5, (i + 1) * 5)
        Next
    End Sub

    ''' <summary>The customer: an old tax group at level 1 with taxes on regions 1 and 2 and an item in it.</summary>
    Private Shared Sub CustomerCompany()
        SessionTests.NewLogin()
        ' The supervisor flag is set because the wizard refuses any other user.
        SharedMethods.ClsLOGICGlobal.IsSupervisorUser = True
        Exec(SharedMethods.DbLogicDb, "INSERT INTO Group_Mst (group_code, group_name, level_h, level_v) VALUES (1, 'GST 12%', 1, 1)",
             "INSERT INTO Group_Taxes (Group_Code, Tax_Reg_Code, Tax_Rate, Act_Code) VALUES (1, 1, 12, 0), (1, 2, 12, 0)",
             "INSERT INTO It_Mst_Hd (item_hd_code, item_hd_name, group_code) VALUES (1, 'Shirt', 1)",
             "INSERT INTO Rpt_Cfg (Rpt_Code, Rpt_Name, Rpt_Category) VALUES (900, 'CURR_BRNCH', 'CURR_BRNCH')")
    End Sub

    <Fact>
    Public Sub PatchFileCarriesTheChosenAccountsGroupsAndPrintConfigurations()
        ReferenceCompany()
        ' Accounts 11 and 12, level 2, and print configurations 185 and 186 are chosen. Account 13
        ' and configuration 187 are left out and must not reach the file.
        Call New ClassGSTPatch().CreatePatchDataSet("11,12", 2, "185,186")
        ' The patch file is kept aside across the new login and restored after it, so the file
        ' read next is the one just built.
        IO.File.Copy(ClassGSTPatch.PatchFile, ClassGSTPatch.PatchFile & ".keep", True)
        SessionTests.NewLogin()
        IO.File.Copy(ClassGSTPatch.PatchFile & ".keep", ClassGSTPatch.PatchFile, True)
        Dim Patch As New ClassGSTPatch
        Assert.True(Patch.GetGSTPatchFile)
        ' The groups come back in the reference order.
        Assert.Equal(Names, Patch.GetMasterTableTable("Group_Mst").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Group_Name"))).ToArray)
        Assert.Equal({"CGST Output", "IGST Output"}, Patch.GetMasterTableTable("Accounts").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("act_name"))).ToArray)
        ' Four groups times two regions gives 8 tax rows.
        Assert.Equal(8, Patch.GetMasterTableTable("Group_Taxes").Rows.Count)
        Assert.Equal({185, 186}, Patch.GetMasterTableTable("Rpt_Cfg").Rows.Cast(Of DataRow).Select(Function(r) CInt(r("Rpt_Code"))).ToArray)
        IO.File.Delete(ClassGSTPatch.PatchFile)
        Dim Messages As New List(Of String)
        Dim Missing As New ClassGSTPatch
        AddHandler Missing.ShowMessage, Sub(m) Messages.Add(m)
        ' With the file deleted, reading fails and exactly one message is raised through
        ' ShowMessage.
        Assert.False(Missing.GetGSTPatchFile)
        Assert.Single(Messages)
    End Sub

    <Fact>
    Public Sub GSTGroupsAreCreatedAtALevelWithTheirTaxesAndTheFlagIsSet()
        ReferenceCompany()
        Call New ClassGSTPatch().CreatePatchDataSet("11,12", 2, "185")
        IO.File.Copy(ClassGSTPatch.PatchFile, ClassGSTPatch.PatchFile & ".keep", True)
        CustomerCompany()
        Dim Db = SharedMethods.DbLogicDb
        ' The customer already has a group named GST 5% at level 1 with a 6% rate on region 1; it
        ' must stay as it is.
        Exec(Db, "INSERT INTO Group_Mst (group_code, group_name, level_h, level_v) VALUES (2, 'GST 5%', 1, 1)", "INSERT INTO Group_Taxes (Group_Code, Tax_Reg_Code, Tax_Rate, Act_Code) VALUES (2, 1, 6, 0)")
        IO.File.Copy(ClassGSTPatch.PatchFile & ".keep", ClassGSTPatch.PatchFile, True)
        ' Patch regions 1 and 2 are expected to land on regions 3 and 4, as the assertions below
        ' check.
        Dim Patch As New ClassGSTPatch With {.VarCGSTSGSTCode = 3, .VarIGSTCode = 4, .VarCGSTSGSTCode_Incl = 1, .VarIGSTCode_Incl = 2}
        Assert.True(Patch.GetGSTPatchFile)
        ' Before the groups are saved, the patch is reported incomplete.
        Assert.False(Patch.CheckIfPatchComplete(New Text.StringBuilder))
        ' Saves patch groups 20 to 23 at item group level 5.
        Patch.SaveGSTTaxGroups(5, "20,21,22,23")
        ' The ItemArray is joined by spaces: level 1, region 1, rate 6. The old group was neither
        ' moved nor retaxed.
        Assert.Equal("1 1 6", Db.ExecuteQuery("SELECT GM.level_h, GT.Tax_Reg_Code, GT.Tax_Rate FROM Group_Mst As GM, Group_Taxes As GT WHERE GM.group_code = GT.Group_Code AND GM.group_code = 2").Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)).Single)
        Dim Taxes = Db.ExecuteQuery("SELECT GM.group_name, GM.level_h, GT.Tax_Reg_Code, GT.Tax_Rate, AC.act_name FROM Group_Mst As GM, Group_Taxes As GT, Accounts As AC WHERE GM.group_code = GT.Group_Code AND GT.Act_Code = AC.act_code AND GM.group_name = 'GST 18%' ORDER BY GT.Tax_Reg_Code")
        ' GST 18% was group 21 with 5 on region 1 and 10 on region 2. After the save these rates
        ' appear on regions 3 and 4, linked to the patch's accounts.
        Assert.Equal({"3 5 CGST Output", "4 10 IGST Output"}, Taxes.Rows.Cast(Of DataRow).Select(Function(r) r("Tax_Reg_Code") & " " & r("Tax_Rate") & " " & r("act_name")).ToArray)
        ' Every tax row of the new group belongs to a group at level 5.
        Assert.All(Taxes.Rows.Cast(Of DataRow), Sub(r) Assert.Equal(5.0, CDbl(r("level_h"))))
        Assert.Equal("GST Invoice", Db.ExecuteScaler("SELECT Rpt_Name FROM Rpt_Cfg WHERE Rpt_Code = 185"))
        Dim Sb As New Text.StringBuilder
        ' After the save the check succeeds, and its text names each group with its level.
        Assert.True(Patch.CheckIfPatchComplete(Sb))
        Assert.Contains("GST 5% (Item Group Level 5)", Sb.ToString)
        Assert.Contains("GST APPAREL (Item Group Level 5)", Sb.ToString)
        ' The patch also sets the REFRESH-SL-TAXES flag to 1 in the general global setting.
        Assert.Contains("REFRESH-SL-TAXES|1", CStr(SharedMethods.DbCompanyInfo.ExecuteScaler("SELECT Setting FROM Global_Setting WHERE Setting_Type = 'GEN'")))
    End Sub

    <Fact>
    Public Sub ExistingGroupsAreCopiedToAFreeLevelOntoTheNewRegions()
        CustomerCompany()
        ' Existing region codes 1 to 4 are paired with new codes 5 to 8, so the copy below moves
        ' regions 1 and 2 onto 5 and 6.
        Dim Patch As New ClassGSTPatch With {.VarCGSTSGSTCode = 1, .VarIGSTCode = 2, .VarCGSTSGSTCode_Incl = 3, .VarIGSTCode_Incl = 4,
                                            .VarCGSTSGSTCodeNew = 5, .VarIGSTCodeNew = 6, .VarCGSTSGSTCode_InclNew = 7, .VarIGSTCode_InclNew = 8}
        ' Level 1 holds the customer's GST 12% group, and level 3 holds nothing.
        Assert.False(Patch.CheckIfGroupLevelFree(1))
        Assert.True(Patch.CheckIfGroupLevelFree(3))
        Assert.False(Patch.CheckIfTaxGroupExistForRegions(1))
        Assert.True(Patch.CheckIfTaxGroupExistForRegions(5))
        ' Copies group 1 to level 3.
        Assert.True(Patch.CopyGSTTaxGroups(3, "1", 1))
        Dim Db = SharedMethods.DbLogicDb
        Dim Copy = Db.ExecuteQuery("SELECT GM.group_code, GT.Tax_Reg_Code FROM Group_Mst As GM, Group_Taxes As GT WHERE GM.group_code = GT.Group_Code AND GM.level_h = 3 ORDER BY GT.Tax_Reg_Code")
        Assert.Equal({5, 6}, Copy.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("Tax_Reg_Code"))).ToArray)
        ' The item in the copied group is linked to the copy through its Group_Code3 column.
        Assert.Equal(Copy.Rows(0)("group_code"), Db.ExecuteScaler("SELECT Group_Code3 FROM It_Mst_Hd WHERE item_hd_code = 1"))
        ' The copy now occupies level 3.
        Assert.False(Patch.CheckIfGroupLevelFree(3))
        Assert.True(Patch.SaveGSTTaxRegion(5, "CGST/SGST O", 1))
        ' The region name counts as present under 1, the value it was saved with, and not under 2.
        Assert.True(Patch.CheckIfTaxRegNameExist("CGST/SGST O", 1))
        Assert.False(Patch.CheckIfTaxRegNameExist("CGST/SGST O", 2))
    End Sub

    <Fact>
    Public Sub AdminSettingsFlagTheCompanyUserAndGeneralSettingsOfRetailPackagesOnly()
        CustomerCompany()
        ' Company group 7 and user 2's group 8 are in use; group 9 belongs to neither.
        Exec(SharedMethods.DbCompanyInfo, "UPDATE Company SET GS_Group_Code = 7", "UPDATE User_Det SET GS_Group_Code = 8 WHERE User_Code = 2",
             "INSERT INTO User_Gs_Groups (Group_Code, Setting) VALUES (7, '~REFRESH-SL-TAXES|0~ROUND|2'), (8, '~REFRESH-SL-TAXES|0'), (9, '~REFRESH-SL-TAXES|0')")
        ' Under package code LB nothing may change.
        SharedMethods.ClsLOGICGlobal.Cod_SoftwarePackage = "LB"
        Call New ClassUpdateAdminSettings().UpdateAdminGSTSettings()
        ' Global_Setting rows are keyed 0 in the union. ToDictionary throws on a repeated key, so
        ' this relies on one global row and no group 0.
        Dim Settings = Function() SharedMethods.DbCompanyInfo.ExecuteQuery("SELECT Group_Code, Setting FROM User_Gs_Groups UNION ALL SELECT 0, Setting FROM Global_Setting").Rows.Cast(Of DataRow).ToDictionary(Function(r) CInt(r("Group_Code")), Function(r) CStr(r("Setting")))
        Assert.All(Settings().Values, Sub(s) Assert.Contains("REFRESH-SL-TAXES|0", s))
        SharedMethods.ClsLOGICGlobal.Cod_SoftwarePackage = "LA"
        Call New ClassUpdateAdminSettings().UpdateAdminGSTSettings()
        Dim After = Settings()
        ' Only the flag's value changes; the other setting in the string stays.
        Assert.Equal("~REFRESH-SL-TAXES|1~ROUND|2", After(7))
        Assert.Equal("~REFRESH-SL-TAXES|1", After(8))
        ' Group 9 is referenced by neither the company nor the user, so it is left alone.
        Assert.Equal("~REFRESH-SL-TAXES|0", After(9))
        Assert.Equal("~REFRESH-SL-TAXES|1", After(0))
    End Sub

    ''' <summary>Shows the wizard and runs the steps on it, closing each message box it shows; returns their texts.</summary>
    Private Shared Function MessagesWhile(ByVal Steps As Action(Of frmGSTPatch)) As List(Of String)
        Dim Shown As New List(Of String)
        Using Closer As New Timer With {.Interval = 100}
            ' Each tick records the text of every child control followed by the box title, then
            ' closes the box so that the blocked call in the steps can return.
            AddHandler Closer.Tick, Sub()
                                        For Each Box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name.Contains("MessageBox")).ToList
                                            Shown.Add(String.Join(" ", Box.Controls.Cast(Of Control).Select(Function(c) c.Text)) & Box.Text)
                                            Box.Close()
                                        Next
                                    End Sub
            Closer.Start()
            ' The wizard is disposed as soon as the steps end, before the collected texts are
            ' returned.
            Using Wizard As New frmGSTPatch
                Wizard.Show()
                Application.DoEvents()
                Steps(Wizard)
            End Using
        End Using
        Return Shown
    End Function

    <Fact>
    Public Sub WizardRefusesAUserWhoIsNotSupervisor()
        SessionTests.NewLogin()
        ' Without the supervisor flag the wizard is expected to be disposed or hidden, with a
        ' message shown.
        Dim Shown = MessagesWhile(Sub(Wizard) Assert.True(Wizard.IsDisposed OrElse Not Wizard.Visible))
        Assert.Contains(Shown, Function(s) s.Contains("Invalid LogIn"))
    End Sub

    <Fact>
    Public Sub WizardWithNoGroupTaxesYetListsThePatchGroupsWithoutAnError()
        ReferenceCompany()
        Call New ClassGSTPatch().CreatePatchDataSet("11,12", 2, "185")
        IO.File.Copy(ClassGSTPatch.PatchFile, ClassGSTPatch.PatchFile & ".keep", True)
        SessionTests.NewLogin()
        SharedMethods.ClsLOGICGlobal.IsSupervisorUser = True
        IO.File.Copy(ClassGSTPatch.PatchFile & ".keep", ClassGSTPatch.PatchFile, True)
        Dim Groups As Integer = 0
        ' Two Next clicks reach the page that lists the tax groups.
        Dim Shown = MessagesWhile(Sub(Wizard)
                                      Dim NextButton = CType(Wizard.Controls.Find("btnNext", True).Single, Button)
                                      NextButton.PerformClick()
                                      NextButton.PerformClick()
                                      Groups = CType(Wizard.Controls.Find("lstTaxGroups", True).Single, ListView).Items.Count
                                  End Sub)
        ' No message box at all: a company with no group taxes yet must not raise an error.
        Assert.Empty(Shown)
        ' The four groups of the patch.
        Assert.Equal(4, Groups)
    End Sub

End Class
