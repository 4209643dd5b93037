' Assembles a full-width sortable column from child dashboard objects. Build first builds every
' child. It then merges the children's JavaScript file lists, function calls, HTML and scripts in
' list order, so each child must be fully configured before the panel's Build runs.
Imports System.Text

Public Class dbSortablePanelFullWidth
    Inherits dbObjectBase

    Public Children As New List(Of dbObjectBase)
    ''' <summary>
    ''' Use this rather than adding to Children directly, because only Add sets the child's Parent.
    ''' </summary>
    Public Sub Add(o As dbObjectBase)
        Children.Add(o)
        o.Parent = Me
    End Sub
    Public Overrides Sub Build()

        Dim sb As New StringBuilder
        If Children IsNot Nothing Then
            For Each o As dbObjectBase In Children
                o.Build()

                ' Skips files already listed and keeps first-seen order, so a file used by two
                ' children is listed once.
                For Each js As String In o.LstJSFiles
                    If Not Me.LstJSFiles.Contains(js) Then Me.LstJSFiles.Add(js)
                Next
            Next
            For Each o As dbObjectBase In Children
                sb.AppendLine(o.FunctionCall)
            Next
            FunctionCall = sb.ToString()


            HTML = ToHTML()
            Script = GenerateScript()
        End If

    End Sub
    Private Function GenerateScript() As String

        Dim sb As New StringBuilder

        If Children IsNot Nothing Then
            For Each o As dbObjectBase In Children

                sb.AppendLine(o.Script)
            Next
        End If
        Return sb.ToString


    End Function
    Private Function ToHTML() As String

        Dim sb As New StringBuilder

        sb.AppendLine("<div class=""col-md-12 ui-sortable"">")
        For Each o As dbObjectBase In Children
            sb.AppendLine(o.HTML)
        Next
        sb.AppendLine("</div>")

        Return sb.ToString

    End Function

End Class
