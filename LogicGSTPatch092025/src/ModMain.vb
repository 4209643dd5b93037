Imports Logic.NET.Shared

''' <summary>Starts the GST patch wizard, or with "c" the maker's patch builder.</summary>
Module ModMain

    Public Sub Main(args As String())
        Try
            If args.Length > 0 AndAlso args(0) = "c" Then
                Application.Run(New FrmCreateGSTPatch)
            Else
                Application.Run(New frmGSTPatch)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

End Module
