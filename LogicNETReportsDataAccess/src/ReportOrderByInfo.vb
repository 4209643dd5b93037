''' <summary>
''' Pairs a report field with the direction in which results are ordered by it.
''' </summary>
Public Class ReportOrderByInfo
    Public Property Field As ReportFieldInfo
    Public Property Direction As OrderDirection

    Public Sub New(Field As ReportFieldInfo, Direction As OrderDirection)
        Me.Field = Field
        Me.Direction = Direction
    End Sub

End Class
