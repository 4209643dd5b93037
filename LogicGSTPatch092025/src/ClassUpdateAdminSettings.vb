' Sets the REFRESH-SL-TAXES entry to "1" in stored settings strings: the company's settings group,
' the current user's group, and the general global setting. UpdateAdminGSTSettings decides which
' records to touch and in what order. UpdateGlobalSettings writes each record back inside a
' transaction. GetUpdatedGlobalSettings reads the tilde-separated string and rebuilds it. A stored
' value with no "~" is first decoded as space-separated binary numbers through Bin2Hex and
' StringFromHex, and the rebuilt string is written back in plain form.
Imports LogicADONET
Imports Logic.NET.Global
Imports Logic.NET.Shared.SharedMethods

Imports System.Windows.Forms

Public Class ClassUpdateAdminSettings

    ''' <summary>
    ''' Updates happen only when the package is LA or LPOS and the Company table has exactly one
    ''' row. Order of writes: the company group, then the user's group when it differs, then the
    ''' global record (code 0). Any exception is shown in a message box.
    ''' </summary>
    Public Sub UpdateAdminGSTSettings()
        Try
            OpenConnections()

            ' This exit comes after OpenConnections, so under RDP mode the connections are opened
            ' but nothing is read or written.
            If ClsLOGICGlobal.ClsRDPUserSettings.SystemUnderRDPMode Then
                Exit Sub
            End If

            Dim CompanyGsGroupCode As Integer = 0
            Dim UserGsGroupCode As Integer = 0

            If (ClsLOGICGlobal.Cod_SoftwarePackage = "LA") OrElse (ClsLOGICGlobal.Cod_SoftwarePackage = "LPOS") Then

                Dim DtCompanyGsGroup As DataTable = DbCompanyInfo.ExecuteQuery("Select * From Company ")

                If DtCompanyGsGroup.Rows.Count = 1 Then
                    ' Appending "" before Val turns a null or empty GS_Group_Code into 0, which
                    ' skips the company-group update below.
                    CompanyGsGroupCode = Val(DtCompanyGsGroup.Rows(0)("GS_Group_Code") & "")

                    Dim dtBranch As DataTable = DbLogicDb.ExecuteQuery("SELECT * From Branch_Mst Where Branch_Code > 0 ")
                    Dim dtPreviousSetting As DataTable = DbLogicDb.ExecuteQuery("SELECT Rpt_Name,Rpt_Code,General_1,Number FROM Rpt_Cfg WHERE Rpt_Name='CURR_BRNCH' and Rpt_Category='CURR_BRNCH'")

                    ' Proceeds when there are no branches with a positive code, or when a
                    ' CURR_BRNCH row already exists in Rpt_Cfg. If branches exist but that row
                    ' does not, nothing is updated.
                    If (dtBranch.Rows.Count = 0) OrElse (dtPreviousSetting.Rows.Count > 0) Then
                        UserGsGroupCode = Val(DbCompanyInfo.ExecuteScaler("Select GS_Group_Code From User_Det Where  User_Code = " & ClsLOGICGlobal.User_Code) & "")
                        If CompanyGsGroupCode > 0 Then
                            UpdateGlobalSettings(CompanyGsGroupCode)
                        End If
                        ' A user group equal to the company group is not rewritten a second time.
                        If (UserGsGroupCode > 0) AndAlso (UserGsGroupCode <> CompanyGsGroupCode) Then
                            UpdateGlobalSettings(UserGsGroupCode)
                        End If
                        UpdateGlobalSettings(0)
                    End If

                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub UpdateGlobalSettings(ByVal paraGroupCode As Integer)
        Dim blnTransactionOpen As Boolean = False
        Try

            Dim strFinalCode As String = GetUpdatedGlobalSettings(paraGroupCode)
            ' An empty result means no record was found or the string had no entries after its
            ' first "~". In that case no UPDATE runs, so the stored value is never blanked.
            If strFinalCode.Trim <> "" Then
                With DbCompanyInfo
                    .BeginTransaction()
                    blnTransactionOpen = True

                    If paraGroupCode > 0 Then
                        ' Single quotes are doubled so the settings text stays inside the SQL
                        ' string literal.
                        .Execute("UPDATE User_Gs_Groups SET Setting = '" & Replace(strFinalCode, "'", "''") & "'  Where Group_Code =" & paraGroupCode)
                    Else
                        .Execute("UPDATE Global_Setting SET Setting = '" & Replace(strFinalCode, "'", "''") & "'  Where Setting_Type='GEN'")
                    End If

                    .CommitTransaction()
                    blnTransactionOpen = False

                End With
            End If
        Catch ex As Exception
            ' Rollback runs only if BeginTransaction succeeded. The error goes to DisplayError and
            ' is not rethrown, so the caller continues with the next group.
            If blnTransactionOpen Then
                DbCompanyInfo.RollBackTransaction()
            End If
            DisplayError(ex)
        End Try
    End Sub

    Private Function GetUpdatedGlobalSettings(ByVal paraGroupCode As Integer) As String
        'R/W Global Settings
        Dim rsRWGS As New LogicDataSet
        Dim Arr(), Arr2() As String, StrString As String
        Dim lngRT_Code As Integer

        Dim StrCode As String = ""
        OpenCompanyInfo()
        If paraGroupCode > 0 Then
            rsRWGS.OpenRecordset("Select * from User_Gs_Groups Where Group_Code  =" & paraGroupCode, LogicADONET.LogicDataSetOpenType.LogicDataSetOpenTypeForwardOnly, DbCompanyInfo)
        Else
            rsRWGS.OpenRecordset("Select * from Global_Setting Where Setting_Type='GEN'", LogicADONET.LogicDataSetOpenType.LogicDataSetOpenTypeForwardOnly, DbCompanyInfo)
        End If


        ' With no matching record, StrCode stays "" and the caller writes nothing.
        If rsRWGS.RecordCount = 0 Then
            ' nothing
        Else
            rsRWGS.MoveFirst()

            StrString = rsRWGS.GetFieldValue("Setting") & ""
            Arr = Split(StrString, "~")
            If Len(Trim(StrString)) > 0 Then
                ' A value containing no "~" splits into a single element and is treated as
                ' encoded. A plain value such as "~A|0~REFRESH-SL-TAXES|0" splits into three
                ' elements and is used as it is.
                If UBound(Arr) = 0 Then
                    StrString = DecryptCode(StrString)
                End If
            End If
            Arr = Split(StrString, "~")

            ' Index 0, the text before the first "~", is skipped here and is not copied into the
            ' rebuilt string. A matching entry is rejoined from its first two "|" parts only.
            For lngRT_Code = 1 To UBound(Arr)
                Arr2 = Split(Arr(lngRT_Code), "|")

                Select Case Arr2(0)
                    Case "REFRESH-SL-TAXES"
                        Arr2(1) = "1"
                        Arr(lngRT_Code) = Arr2(0) & "|" & Arr2(1)
                End Select
            Next

            ' Each kept entry is prefixed with "~". Example: "~REFRESH-SL-TAXES|0~X|1" becomes
            ' "~REFRESH-SL-TAXES|1~X|1".
            For lngRT_Code = 1 To UBound(Arr)
                StrCode = StrCode & "~" & Arr(lngRT_Code)
            Next
        End If

        Return StrCode
    End Function

    'Function for Decrypting the Encrypted value
    Private Function DecryptCode(ByVal ParaStr As String) As String
        Try

            ' Each space-separated token is read as a binary number and becomes "&H" plus its hex
            ' digits, joined by spaces. Any exception on the way returns the input unchanged.
            Dim DecStr() As String = Split(Trim(ParaStr), " ")
            Dim lng As Integer
            Dim FinalCode As String = ""

            For lng = 0 To UBound(DecStr)
                FinalCode = FinalCode & IIf(Len(Trim(FinalCode)) > 0, " ", "") & "&H" & Bin2Hex(DecStr(lng))
            Next

            Dim Str As String = StringFromHex(FinalCode)

            Return Str

        Catch ex As Exception
            Return ParaStr
        End Try
    End Function

    'Function for converting Hex number to string
    Private Function StringFromHex(ByVal EvalString As String) As String
        Dim TempStr As String = ""
        StringFromHex = ""
        EvalString = Trim(EvalString)
        If Len(EvalString) = 0 Then
            Exit Function
        End If

        Dim lngIndex As Short
        Dim HexAry() As String = Split(EvalString, " ")
        Dim i As Short
        i = UBound(HexAry)

        For lngIndex = 0 To i
            ' Chr converts the "&H.." string through VB's implicit numeric conversion. Example:
            ' "&H41 &H42" yields "AB". A conversion failure surfaces in DecryptCode's catch.
            TempStr = TempStr & Chr(HexAry(lngIndex))
        Next

        StringFromHex = TempStr
    End Function

    'Function for converting Binary to Hexadecimal
    Function Bin2Hex(ByVal InputData As String) As String
        Dim En, b As Short, Strbin, TempStr, Temp As String

        Bin2Hex = ""

        Dim a As Short
        a = Len(InputData)

        For b = 1 To a
            Temp = Mid(InputData, b, 1)
            If Temp <> "0" And Temp <> "1" Then
                Exit Function
            End If
        Next b
        Strbin = InputData
        ' Inputs of one to three bits are padded to four. Example: "101" becomes "0101", which
        ' gives "5".
        If a < 4 Then
            If a = 3 Then
                Strbin = "0" & Strbin
            ElseIf a = 2 Then
                Strbin = "00" & Strbin
            ElseIf a = 1 Then
                Strbin = "000" & Strbin
            ElseIf a = 0 Then
                Exit Function
            End If
            En = 1
            GoTo jump
        ElseIf a = 4 Then
            En = 1
            GoTo jump
        ElseIf a > 4 Then
            GoTo jump
        Else
            Exit Function
        End If
jump:
        ' For longer input, the fractional digits of length/4 choose the padding. Length 9 gives
        ' 2.25, so three zeros are added. Length 10 gives 2.5, so two zeros are added. Length 11
        ' gives 2.75, so one zero is added. An exact multiple has no "." and is not padded.
        If a > 4 Then
            Dim Temp1, FRes As Decimal
            Temp1 = Len(InputData)
            FRes = Temp1 / 4
            Dim Pos As Short
            Pos = InStr(1, CStr(FRes), ".")
            If Pos = 0 Then
                En = FRes
                GoTo J
            End If
            Temp = Mid(FRes, Pos + 1)

            If Temp = 25 Then
                Strbin = "000" & Strbin
                En = Len(Strbin) / 4
            ElseIf Temp = 5 Then
                Strbin = "00" & Strbin
                En = Len(Strbin) / 4
            ElseIf Temp = 75 Then
                Strbin = "0" & Strbin
                En = Len(Strbin) / 4
            Else
                Exit Function
            End If

        End If
J:
        TempStr = ""
        ' Each 4-character group maps to one hex digit. Example: "01000001" yields "41".
        For b = 1 To Len(Strbin) Step 4
            Temp = Mid(Strbin, b, 4)
            If Temp = "0000" Then
                TempStr = TempStr & "0"
            ElseIf Temp = "0001" Then
                TempStr = TempStr & "1"
            ElseIf Temp = "0010" Then
                TempStr = TempStr & "2"
            ElseIf Temp = "0011" Then
                TempStr = TempStr & "3"
            ElseIf Temp = "0100" Then
                TempStr = TempStr & "4"
            ElseIf Temp = "0101" Then
                TempStr = TempStr & "5"
            ElseIf Temp = "0110" Then
                TempStr = TempStr & "6"
            ElseIf Temp = "0111" Then
                TempStr = TempStr & "7"
            ElseIf Temp = "1000" Then
                TempStr = TempStr & "8"
            ElseIf Temp = "1001" Then
                TempStr = TempStr & "9"
            ElseIf Temp = "1010" Then
                TempStr = TempStr & "A"
            ElseIf Temp = "1011" Then
                TempStr = TempStr & "B"
            ElseIf Temp = "1100" Then
                TempStr = TempStr & "C"
            ElseIf Temp = "1101" Then
                TempStr = TempStr & "D"
            ElseIf Temp = "1110" Then
                TempStr = TempStr & "E"
            ElseIf Temp = "1111" Then
                TempStr = TempStr & "F"
            End If
        Next
        Bin2Hex = TempStr
    End Function

End Class
