' Holds a dashboard icon's name, colour and size, with black and 12 as defaults.
Imports System.Drawing

Public Class DBHelpers

End Class

''' <summary>
''' Adds supprt for using icons
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class dbIconInfo

    Public Property IconName() As String
    Public Property IconColor() As Color = Color.Black
    Public Property Size() As Integer = 12

    Public Sub New()
        IconName = Replace(IconName, "_", "-")
    End Sub

    Public Sub New(IconName As String)
        ' Underscores become hyphens, so "arrow_up" is stored as "arrow-up".
        Me.IconName = Replace(IconName, "_", "-")
    End Sub
End Class
