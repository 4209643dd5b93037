Namespace Logic.NET.Win.Base

    Public Module ModWinBase

        ''' <summary>The date in the given pattern, written the same in every culture ("/" stays "/").</summary>
        Public Function FormatDate(ByVal Value As Date, ByVal Pattern As String) As String
            Return Value.ToString(Pattern, Globalization.CultureInfo.InvariantCulture)
        End Function

    End Module

End Namespace
