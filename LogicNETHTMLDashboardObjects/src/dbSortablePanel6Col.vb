' Lays out child containers in one sortable half-width grid column and merges their output. Build
' builds every child first, then combines their includes, function calls, markup and scripts in
' child order. Reading a child's fields before building it would pick up old or empty values.
Imports System.Text

Public Class dbSortablePanel6Col
    Inherits dbObjectBase
    Public Children As New List(Of dbContainer)
    ''' <summary>
    ''' Setting Parent records that the child is nested in this panel.
    ''' </summary>
    Public Sub Add(ByVal o As dbContainer)
        Children.Add(o)
        o.Parent = Me
    End Sub
    Public Overrides Sub Build()
        Dim sb As New StringBuilder
        If Children Is Nothing Then Exit Sub
        For Each child In Children
            child.Build()
            ' Includes are compared as exact strings, so an include shared by several children
            ' appears once, at its first position.
            For Each JsFile In child.LstJSFiles
                If Not LstJSFiles.Contains(JsFile) Then LstJSFiles.Add(JsFile)
            Next
        Next
        For Each child In Children
            sb.AppendLine(child.FunctionCall)
        Next
        FunctionCall = sb.ToString()
        HTML = ToHTML()
        Script = GenerateScript()
    End Sub
    Private Function GenerateScript() As String
        Dim sb As New StringBuilder
        If Children Is Nothing Then Return ""
        For Each child In Children
            sb.AppendLine(child.Script)
        Next
        Return sb.ToString()
    End Function
    Private Function ToHTML() As String
        Dim sb As New StringBuilder
        sb.AppendLine("<div class=""col-md-6 ui-sortable"">")
        For Each child In Children
            sb.AppendLine(child.HTML)
        Next
        sb.AppendLine("</div>")
        Return sb.ToString()
    End Function
End Class
