' Entry point that chooses a startup mode from the first command-line argument. With no argument
' it returns at once. Otherwise it opens connections, and DBSettingsExists makes sure
' QV_Rpt_Access has four settings columns, adding any that are missing. Mode "s" then opens the
' dashboard, and mode "a" shows the startup form when startup databases are listed. Any exception
' is shown in a message box and the application exits.
Imports Logic.NET.Shared
Imports Logic.NET.UI.Wrapper.Dashboards
Imports System.Linq

Module ModMain

    Public Sub Main(args As String())
        Try
            If args.Count() = 0 Then
                Return
            End If

            OpenConnections()

            ' Only "s" and "a" are handled; any other first argument opens the connections and
            ' then Main simply ends.
            If args(0) = "s" Then

                ' A False result means at least one column check or add threw, so the dashboard is
                ' not started.
                If DBSettingsExists() = False Then
                    MsgBox("Logic Dashboard Module is missing", MsgBoxStyle.Information, "Message")
                    Application.Exit()
                    Return
                End If

                Dim ObjStartup As New UI.Dashboards.ClassDashboard
                ObjStartup.RunProgram("MDI", 0)
                ' Runs a message loop with no main form, so the process stays alive until
                ' something calls Application.Exit.
                Application.Run()
            ElseIf args(0) = "a" Then


                ' Same schema check as mode "s", but a failure exits without a message.
                If DBSettingsExists() = False Then
                    Application.Exit()
                    Return
                End If
                Using ObjStartup = New ClassLoadDBOnStartup(ClsGlobalBaseShared)
                    Dim DtStartupDBList As DataTable = ObjStartup.GetStartupDBDetails()

                    ' The startup form is shown only when there is at least one startup database
                    ' row; an empty table ends the application.
                    If DtStartupDBList.Rows.Count > 0 Then
                        Dim _FrmStartUp = New UI.Dashboards.FrmDBStartup
                        _FrmStartUp.DtData = DtStartupDBList
                        Application.Run(_FrmStartUp)
                    Else
                        Application.Exit()
                    End If
                End Using
            End If


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Application.Exit()
        End Try
    End Sub
    Private Function FieldExists(ByVal FieldName As String) As Boolean
        Try
            ' Selects the column with a condition on Code = -1 and ignores the result; any
            ' exception, including a connection error, is taken to mean the column is missing.
            Dim TmpObj As Object = DbLogicDb.ExecuteScaler("SELECT " & FieldName & " FROM QV_Rpt_Access WHERE Code = -1")
            Return True
        Catch ex As Exception

        End Try

        Return False
    End Function
    ''' <summary>
    ''' Each column gets its own Try block, so one failed add does not skip the later ones; the
    ''' result is True only if no block threw.
    ''' </summary>
    Private Function DBSettingsExists() As Boolean
        Dim SettingsExist As Boolean = True

        Try
            If FieldExists("Load_Chart_On_Startup") = False Then
                ' IsSqlDatabase picks the DDL syntax: Bit, ntext and nvarchar on one side, ADD
                ' COLUMN with yesno, memo and text on the other.
                If DbLogicDb.IsSqlDatabase Then
                    DbLogicDb.ExecuteNonQuery("ALTER TABLE QV_Rpt_Access ADD Load_Chart_On_Startup Bit DEFAULT 0")
                Else
                    DbLogicDb.ExecuteNonQuery("ALTER TABLE QV_Rpt_Access ADD COLUMN Load_Chart_On_Startup yesno DEFAULT ""0"" ")
                End If
            End If
        Catch ex As Exception
            SettingsExist = False
        End Try

        Try
            If FieldExists("Load_Pivot_On_Startup") = False Then
                If DbLogicDb.IsSqlDatabase Then
                    DbLogicDb.ExecuteNonQuery("ALTER TABLE QV_Rpt_Access ADD Load_Pivot_On_Startup Bit Default 0")
                Else
                    DbLogicDb.ExecuteNonQuery("ALTER TABLE QV_Rpt_Access ADD COLUMN Load_Pivot_On_Startup yesno DEFAULT ""0"" ")
                End If
            End If
        Catch ex As Exception
            SettingsExist = False
        End Try

        Try
            If FieldExists("Adv_DB_Settings") = False Then
                If DbLogicDb.IsSqlDatabase Then
                    DbLogicDb.ExecuteNonQuery("ALTER TABLE QV_Rpt_Access ADD Adv_DB_Settings ntext ")
                Else
                    DbLogicDb.ExecuteNonQuery("ALTER TABLE QV_Rpt_Access ADD Column Adv_DB_Settings memo ")

                End If
            End If
        Catch ex As Exception
            SettingsExist = False
        End Try

        Try
            If FieldExists("ReportTitle") = False Then
                If DbLogicDb.IsSqlDatabase Then
                    DbLogicDb.ExecuteNonQuery("ALTER TABLE QV_Rpt_Access ADD ReportTitle nvarchar(250) ")
                Else
                    DbLogicDb.ExecuteNonQuery("ALTER TABLE QV_Rpt_Access ADD Column ReportTitle text(250) ")

                End If
            End If
        Catch ex As Exception
            SettingsExist = False
        End Try


        Return SettingsExist
    End Function
End Module
