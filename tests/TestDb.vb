Imports LogicADONET
Imports Logic.NET.Global
Imports Logic.NET.LogicCommDll

''' <summary>Fresh stand-in databases made from db/, and a session over them.</summary>
Public Module TestDb

    ''' <summary>
    ''' Each call uses a new GUID folder under the temp path, so no two databases share a file.
    ''' Schema names both the database file and the db/ script it is built from.
    ''' </summary>
    Public Function NewDatabase(ByVal Schema As String) As LogicDataConnection
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath, "logictests", Guid.NewGuid.ToString("N"))
        Return New LogicDataConnection("Logic.SqlStandIn", "Data Source=" & IO.Path.Combine(Folder, Schema & ".db") & ";Schema=db/" & Schema & ".sql")
    End Function

    Public Function NewSession() As ClassGlobalBase
        Dim Db As LogicDataConnection = NewDatabase("LogicDb")
        Dim Session As New ClassLogicGlobal With {.User_Code = 1, .IsSupervisorUser = True, .Financial_Year = "20262027", .Cod_BranchCode = 1, .Cod_Sh = "SH01", .Cod_SoftwarePackage = "LA",
            .InstallPath = IO.Path.GetDirectoryName(Db.ExecuteScaler("SELECT file FROM pragma_database_list")), .PropLogicDB = Db, .PropLogicDBNET = Db, .PropCompanyInfo = NewDatabase("CompanyInfo")}
        ' The access rights object is built over the same session, so it sees later changes to
        ' that session's user and supervisor flag.
        Return New ClassGlobalBase With {.ClsLogicGlobal = Session, .ClsAccessRights = New ClassAccessRights(Session)}
    End Function

    Public Sub Exec(ByVal Db As LogicDataConnection, ParamArray Statements As String())
        ' Statements run in order, so later ones can rely on earlier ones; with no statements,
        ' nothing runs.
        For Each Statement In Statements
            Db.ExecuteNonQuery(Statement)
        Next
    End Sub

    ''' <summary>One master row of each kind and a calendar day for every date, so sale lines join through.</summary>
    Public Sub AddMasters(ByVal Db As LogicDataConnection, ParamArray Dates As Date())
        ' Every master row uses code 1, the code AddSale uses for account, item line and lot.
        Exec(Db, "INSERT INTO Accounts (act_code, act_name) VALUES (1, 'Cash Sale')",
             "INSERT INTO Comp_Mst (comp_code, comp_name) VALUES (1, 'Acme')",
             "INSERT INTO Group_Mst (group_code, group_name, level_h, level_v) VALUES (1, 'Shirts', 1, 1)",
             "INSERT INTO Item_Color_Mst (Color_Code, Color_Name) VALUES (1, 'Blue')",
             "INSERT INTO It_Mst_Names (Item_Name_Code, Item_Name) VALUES (1, 'Oxford Shirt')",
             "INSERT INTO It_Mst_Hd (item_hd_code, item_hd_name, comp_code, group_code, Color_Code, Item_Name_Code) VALUES (1, 'Oxford Shirt', 1, 1, 1, 1)",
             "INSERT INTO Pack_Mst (Pack_code, Pack_Name) VALUES (1, 'Piece')",
             "INSERT INTO It_Mst_Det (item_det_code, item_hd_code, pack_code) VALUES (1, 1, 1)",
             "INSERT INTO Lot_Mst (lot_code, item_det_code, exp_dmg) VALUES (1, 1, 'N')")
        For Each d In Dates
            ' Each date is stored as text in the form yyyy-MM-dd with a midnight time.
            Exec(Db, "INSERT INTO Calendar_Period_Mst (DateOfYear) VALUES ('" & d.ToString("yyyy-MM-dd") & " 00:00:00')")
        Next
    End Sub

    ''' <summary>A bill of one line in the year table of its date.</summary>
    Public Sub AddSale(ByVal Db As LogicDataConnection, ByVal Code As Integer, ByVal d As Date, ByVal Qty As Double, ByVal Amount As Double, Optional ByVal PayMode As String = "CH", Optional ByVal Cancelled As Boolean = False)
        ' The year starts in April: 15 March 2026 gives "20252026", and 2 April 2026 gives
        ' "20262027".
        Dim Fy As String = If(d.Month >= 4, d.Year & (d.Year + 1), (d.Year - 1) & d.Year)
        ' The head and its one line share Vouch_Code and both carry Amount; Cancelled sets the
        ' head's Deleted flag to 1.
        Exec(Db, String.Format("INSERT INTO Sl_Head{0} (Vouch_Code, Vouch_Num, Vouch_Date, Branch_Code, act_code, Deleted, MPM_Code, pay_mode, net_amt) VALUES ({1}, 'B{1}', '{2:yyyy-MM-dd} 00:00:00', 1, 1, {3}, 0, '{4}', {5})", Fy, Code, d, If(Cancelled, 1, 0), PayMode, Amount),
             String.Format("INSERT INTO Sl_Txn{0} (Vouch_Code, Item_Det_Code, lot_code, Deleted, Tot_Qty, Calc_Net_Amt) VALUES ({1}, 1, 1, 0, {2}, {3})", Fy, Code, Qty, Amount))
    End Sub

End Module
