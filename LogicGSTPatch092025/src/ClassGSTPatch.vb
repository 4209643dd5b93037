Imports System.IO
Imports Logic.NET.Shared.SharedMethods

''' <summary>
''' The work of the September 2025 GST patch. The maker's side writes the patch file
''' (CreatePatchDataSet: the tax accounts, the GST tax groups of one item-group level with their
''' taxes, and the print configurations of a reference company); the customer's side reads it back
''' (GetGSTPatchFile) and creates the GST groups at a level with taxes on the regions chosen in the
''' wizard (SaveGSTTaxGroups), or copies existing tax groups to a new level onto new regions
''' (CopyGSTTaxGroups). The Var... fields are the chosen regions: existing ones, and the new ones
''' that the copies move to.
''' </summary>
Public Class ClassGSTPatch

    Public Event ShowMessage(ByVal paraMsg As String)

    Public VarCGSTSGSTCode, VarIGSTCode, VarCGSTSGSTCode_Incl, VarIGSTCode_Incl As Integer
    Public VarCGSTSGSTCodeNew, VarIGSTCodeNew, VarCGSTSGSTCode_InclNew, VarIGSTCode_InclNew As Integer

    Private Shared ReadOnly GSTGroupNames As String() = {"GST 5%", "GST 18%", "GST 40%", "GST APPAREL"}
    Private Patch As DataSet
    ''' <summary>The level SaveGSTTaxGroups last saved the GST groups at.</summary>
    Private SavedLevel As Short

    ''' <summary>The patch file, in the install folder.</summary>
    Public Shared ReadOnly Property PatchFile As String
        Get
            Return Path.Combine(ClsLOGICGlobal.InstallPath, "GSTPatch092025.xml")
        End Get
    End Property

    ''' <summary>Writes the patch file from this company's data.</summary>
    Public Sub CreatePatchDataSet(ByVal ParaAccountCodes As String, ByVal ParaGroupLevel As Short, ByVal ParaPrintConfigCodes As String)
        Dim Data As New DataSet("GSTPatch092025")
        AddTable(Data, "Accounts", "SELECT act_code, act_name, act_type FROM Accounts WHERE act_code IN (" & InList(ParaAccountCodes) & ")", Codes(ParaAccountCodes))
        AddTable(Data, "Group_Mst", "SELECT group_code As Group_Code, group_name As Group_Name FROM Group_Mst WHERE level_h = @p0 AND level_v = 1 ORDER BY group_code", ParaGroupLevel)
        AddTable(Data, "Group_Taxes", "SELECT GT.Group_Code, TR.Tax_Reg_Name, TR.GST_Type, GT.Tax_Rate, GT.Act_Code FROM Group_Taxes As GT, Group_Mst As GM, Tax_Regions As TR " &
                 "WHERE GT.Group_Code = GM.group_code AND GT.Tax_Reg_Code = TR.Tax_Reg_Code AND GM.level_h = @p0 AND GM.level_v = 1", ParaGroupLevel)
        AddTable(Data, "Rpt_Cfg", "SELECT Rpt_Code, Rpt_Name, Rpt_Category, General_1, Number FROM Rpt_Cfg WHERE Rpt_Code IN (" & InList(ParaPrintConfigCodes) & ")", Codes(ParaPrintConfigCodes))
        Data.WriteXml(PatchFile, XmlWriteMode.WriteSchema)
    End Sub

    Private Sub AddTable(ByVal Data As DataSet, ByVal Name As String, ByVal Sql As String, ParamArray Values As Object())
        Dim Table As DataTable = DbLogicDb.ExecuteQuery(Sql, Values)
        Table.TableName = Name
        Data.Tables.Add(Table)
    End Sub

    ''' <summary>The numbers of a list such as "185,186", each once (the wizard's lists repeat a group per tax).</summary>
    Private Shared Function Codes(ByVal List As String) As Object()
        Return List.Split(","c).Where(Function(c) c.Trim <> "").Select(Function(c) CInt(c)).Distinct.Select(Function(c) CObj(c)).ToArray
    End Function

    ''' <summary>"@p0, @p1, ..." for the numbers of the list; "NULL" for an empty list.</summary>
    Private Shared Function InList(ByVal List As String) As String
        Dim Count As Integer = Codes(List).Length
        Return If(Count = 0, "NULL", String.Join(", ", Enumerable.Range(0, Count).Select(Function(i) "@p" & i)))
    End Function

    ''' <summary>Loads the patch file; False, with a message, when there is none.</summary>
    Public Function GetGSTPatchFile() As Boolean
        If Not File.Exists(PatchFile) Then
            RaiseEvent ShowMessage("GST Patch File Not Found : " & PatchFile)
            Return False
        End If
        Patch = New DataSet
        Patch.ReadXml(PatchFile, XmlReadMode.ReadSchema)
        Return True
    End Function

    ''' <summary>A table of the loaded patch.</summary>
    Public Function GetMasterTableTable(ByVal ParaTableName As String) As DataTable
        Return Patch.Tables(ParaTableName)
    End Function

    ''' <summary>The item-group levels 30 down to 1 (Grp_Level, Level_Name).</summary>
    Public Function GetUnusedGroupsLevels() As DataTable
        Dim Levels As New DataTable
        Levels.Columns.Add("Grp_Level", GetType(Short))
        Levels.Columns.Add("Level_Name", GetType(String))
        For Level As Short = 30 To 1 Step -1
            Levels.Rows.Add(Level, "Level " & Level)
        Next
        Return Levels
    End Function

    ''' <summary>The It_Mst_Hd column that holds an item's group of the level.</summary>
    Private Shared Function LevelColumn(ByVal ParaLevel As Object) As String
        Dim Level As Integer = CInt(ParaLevel)
        If Level < 1 OrElse Level > 30 Then Throw New ArgumentOutOfRangeException(NameOf(ParaLevel), "Item group levels are 1 to 30")
        Return If(Level = 1, "group_code", "Group_Code" & Level)
    End Function

    ''' <summary>True when no item is allocated to a group of the level.</summary>
    Public Function CheckIfGroupLevelFree(ByVal ParaLevel As Object) As Boolean
        Return CInt(DbLogicDb.ExecuteScaler("SELECT COUNT(*) FROM It_Mst_Hd WHERE " & LevelColumn(ParaLevel) & " <> 0")) = 0
    End Function

    ''' <summary>True when no tax group has taxes on the region yet, so it can take the copies.</summary>
    Public Function CheckIfTaxGroupExistForRegions(ByVal ParaTaxRegCode As Object) As Boolean
        Return CInt(DbLogicDb.ExecuteScaler("SELECT COUNT(*) FROM Group_Taxes WHERE Tax_Reg_Code = @p0", CInt(ParaTaxRegCode))) = 0
    End Function

    Public Function CheckIfTaxRegNameExist(ByVal ParaName As String, ByVal ParaGSTType As Integer) As Boolean
        Return CInt(DbLogicDb.ExecuteScaler("SELECT COUNT(*) FROM Tax_Regions WHERE Tax_Reg_Name = @p0 AND GST_Type = @p1", ParaName, ParaGSTType)) > 0
    End Function

    ''' <summary>Gives the region its name and GST type (1 CGST/SGST, 2 IGST).</summary>
    Public Function SaveGSTTaxRegion(ByVal ParaTaxRegCode As Object, ByVal ParaName As String, ByVal ParaGSTType As Integer) As Boolean
        Return DbLogicDb.ExecuteNonQuery("UPDATE Tax_Regions SET Tax_Reg_Name = @p0, GST_Type = @p1 WHERE Tax_Reg_Code = @p2", ParaName, ParaGSTType, CInt(ParaTaxRegCode)) = 1
    End Function

    ''' <summary>The level of the tax groups of that name that have taxes (column Level_h).</summary>
    Public Function CheckIfGSTTaxGroupsExist(ByVal ParaGroupName As String) As DataTable
        Return DbLogicDb.ExecuteQuery("SELECT DISTINCT Group_Mst.level_h As Level_h FROM Group_Mst, Group_Taxes WHERE Group_Mst.group_code = Group_Taxes.Group_Code AND Group_Mst.group_name = @p0", ParaGroupName)
    End Function

    Private Function NextCode(ByVal Table As String, ByVal Column As String) As Integer
        Return CInt(Val(DbLogicDb.ExecuteScaler("SELECT MAX(" & Column & ") FROM " & Table) & "")) + 1
    End Function

    ''' <summary>
    ''' Creates the patch's groups of the list (patch codes) at the level, or takes the ones this
    ''' company has by name at that level, with the patch's taxes on the chosen regions and the
    ''' patch's tax accounts (found by name, else added); groups of other levels stay as they are.
    ''' The patch's print configurations replace this company's of the same codes.
    ''' </summary>
    Public Sub SaveGSTTaxGroups(ByVal ParaGroupLevel As Short, ByVal ParaGroupCodes As String)
        Dim Regions As New Dictionary(Of String, Integer) From {{"CGST/SGST", VarCGSTSGSTCode}, {"IGST", VarIGSTCode}, {"CGST/SGST (INCL)", VarCGSTSGSTCode_Incl}, {"IGST (INCL)", VarIGSTCode_Incl}}
        Try
            DbLogicDb.BeginTransaction()
            For Each PatchCode In Codes(ParaGroupCodes)
                Dim Name As String = Patch.Tables("Group_Mst").Select("Group_Code = " & PatchCode)(0)("Group_Name")
                Dim GroupCode As Integer = CInt(Val(DbLogicDb.ExecuteScaler("SELECT group_code FROM Group_Mst WHERE group_name = @p0 AND level_h = @p1 AND level_v = 1", Name, ParaGroupLevel) & ""))
                If GroupCode = 0 Then
                    GroupCode = NextCode("Group_Mst", "group_code")
                    DbLogicDb.ExecuteNonQuery("INSERT INTO Group_Mst (group_code, group_name, H_Grp_Code, level_h, level_v) VALUES (@p0, @p1, 0, @p2, 1)", GroupCode, Name, ParaGroupLevel)
                End If
                DbLogicDb.ExecuteNonQuery("DELETE FROM Group_Taxes WHERE Group_Code = @p0", GroupCode)
                For Each Tax As DataRow In Patch.Tables("Group_Taxes").Select("Group_Code = " & PatchCode)
                    If Not Regions.ContainsKey(Tax("Tax_Reg_Name") & "") Then Continue For
                    DbLogicDb.ExecuteNonQuery("INSERT INTO Group_Taxes (Group_Code, Tax_Reg_Code, Tax_Rate, Act_Code) VALUES (@p0, @p1, @p2, @p3)",
                                              GroupCode, Regions(Tax("Tax_Reg_Name") & ""), Tax("Tax_Rate"), TaxAccount(Tax("Act_Code")))
                Next
            Next
            For Each Cfg As DataRow In Patch.Tables("Rpt_Cfg").Rows
                DbLogicDb.ExecuteNonQuery("DELETE FROM Rpt_Cfg WHERE Rpt_Code = @p0", Cfg("Rpt_Code"))
                DbLogicDb.ExecuteNonQuery("INSERT INTO Rpt_Cfg (Rpt_Code, Rpt_Name, Rpt_Category, General_1, Number) VALUES (@p0, @p1, @p2, @p3, @p4)", Cfg("Rpt_Code"), Cfg("Rpt_Name"), Cfg("Rpt_Category"), Cfg("General_1"), Cfg("Number"))
            Next
            DbLogicDb.CommitTransaction()
            SavedLevel = ParaGroupLevel
            Call New ClassUpdateAdminSettings().UpdateAdminGSTSettings()
            RaiseEvent ShowMessage("GST Tax Groups Updated At Level " & ParaGroupLevel)
        Catch ex As Exception
            DbLogicDb.RollBackTransaction()
            RaiseEvent ShowMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>This company's code of the patch's tax account, found by name or added.</summary>
    Private Function TaxAccount(ByVal PatchActCode As Object) As Object
        Dim Rows As DataRow() = Patch.Tables("Accounts").Select("act_code = " & Val(PatchActCode & ""))
        If Rows.Length = 0 Then Return DBNull.Value
        Dim Code As Integer = CInt(Val(DbLogicDb.ExecuteScaler("SELECT act_code FROM Accounts WHERE act_name = @p0", Rows(0)("act_name")) & ""))
        If Code > 0 Then Return Code
        Code = NextCode("Accounts", "act_code")
        DbLogicDb.ExecuteNonQuery("INSERT INTO Accounts (act_code, act_name, act_type) VALUES (@p0, @p1, @p2)", Code, Rows(0)("act_name"), Rows(0)("act_type"))
        Return Code
    End Function

    ''' <summary>
    ''' Copies the tax groups of the list (of the existing level) to the new level, their taxes
    ''' moved from each existing region to its new one, and the items of each group to its copy.
    ''' </summary>
    Public Function CopyGSTTaxGroups(ByVal ParaNewLevel As Short, ByVal ParaGroupCodes As String, ByVal ParaExistingLevel As Short) As Boolean
        Dim Regions As New Dictionary(Of Integer, Integer) From {{VarCGSTSGSTCode, VarCGSTSGSTCodeNew}, {VarIGSTCode, VarIGSTCodeNew}, {VarCGSTSGSTCode_Incl, VarCGSTSGSTCode_InclNew}, {VarIGSTCode_Incl, VarIGSTCode_InclNew}}
        Try
            DbLogicDb.BeginTransaction()
            For Each OldCode In Codes(ParaGroupCodes)
                Dim Group As DataRow = DbLogicDb.ExecuteQuery("SELECT group_name, Group_Short_Name FROM Group_Mst WHERE group_code = @p0", OldCode).Rows(0)
                Dim NewCode As Integer = NextCode("Group_Mst", "group_code")
                DbLogicDb.ExecuteNonQuery("INSERT INTO Group_Mst (group_code, group_name, H_Grp_Code, level_h, level_v, Group_Short_Name) VALUES (@p0, @p1, 0, @p2, 1, @p3)", NewCode, Group("group_name"), ParaNewLevel, Group("Group_Short_Name"))
                For Each Tax As DataRow In DbLogicDb.ExecuteQuery("SELECT Tax_Reg_Code, Tax_Rate, Act_Code FROM Group_Taxes WHERE Group_Code = @p0 ORDER BY Code", OldCode).Rows
                    Dim Region As Integer = CInt(Tax("Tax_Reg_Code"))
                    If Regions.ContainsKey(Region) Then Region = Regions(Region)
                    DbLogicDb.ExecuteNonQuery("INSERT INTO Group_Taxes (Group_Code, Tax_Reg_Code, Tax_Rate, Act_Code) VALUES (@p0, @p1, @p2, @p3)", NewCode, Region, Tax("Tax_Rate"), Tax("Act_Code"))
                Next
                DbLogicDb.ExecuteNonQuery("UPDATE It_Mst_Hd SET " & LevelColumn(ParaNewLevel) & " = @p0 WHERE " & LevelColumn(ParaExistingLevel) & " = @p1", NewCode, OldCode)
            Next
            DbLogicDb.CommitTransaction()
            Call New ClassUpdateAdminSettings().UpdateAdminGSTSettings()
            RaiseEvent ShowMessage("Tax Groups Copied To Level " & ParaNewLevel)
            Return True
        Catch ex As Exception
            DbLogicDb.RollBackTransaction()
            RaiseEvent ShowMessage(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>True when each GST group has its taxes; Sb gets each group and its level (the saved one where it stands at several).</summary>
    Public Function CheckIfPatchComplete(ByVal Sb As System.Text.StringBuilder) As Boolean
        Dim Complete As Boolean = True
        For Each Name In GSTGroupNames
            Dim Levels As DataTable = CheckIfGSTTaxGroupsExist(Name)
            If Levels.Rows.Count = 0 Then
                Complete = False
            Else
                Dim Level As Object = If(Levels.Select("Level_h = " & SavedLevel).Length > 0, SavedLevel, Levels.Rows(0)("Level_h"))
                Sb.AppendLine(Name & " (Item Group Level " & Level & ")")
            End If
        Next
        Return Complete
    End Function

End Class
