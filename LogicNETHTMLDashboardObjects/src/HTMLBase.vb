''' <summary>
''' Holds plain text for an element's content, inline style, class name and children; Div adds no
''' members of its own.
''' </summary>
Public Class HTMLBase
    Public Sub New()

    End Sub
    Public Property Content As String
    Public Property Style As String
    Public Property ClassName As String
    Public Property Children As String
End Class
Public Class Div
    Inherits HTMLBase
    Public Sub New()

    End Sub

End Class
