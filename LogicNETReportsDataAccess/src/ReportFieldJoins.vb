''' <summary>
''' Pairs two report fields, F1 and F2, as the two sides of a join.
''' </summary>
Public Class ReportFieldJoins
    Public Property F1 As ReportFieldInfo
    Public Property F2 As ReportFieldInfo

    Public Sub New(Field1 As ReportFieldInfo, Field2 As ReportFieldInfo)

        Me.F1 = Field1
        Me.F2 = Field2

    End Sub

End Class
