' Lays dbContainer panels out in a sortable column four grid units wide. Build builds each
' container, adds its script files once each, then joins their function calls, HTML and scripts in
' the order they were added.
Imports System.Text
Public Class dbSortablePanel4Col
    Inherits dbObjectBase

    ''' <summary>
    ''' Public, so containers added straight to this list keep their old Parent; only Add sets it.
    ''' </summary>
    Public Children As New List(Of dbContainer)

    Public Sub Add(ByVal o As dbContainer)

        Children.Add(o)

        o.Parent = Me 'the parent of the chidl is me

    End Sub

    Public Overrides Sub Build()

        Dim Jsbuilder As New StringBuilder


        ' LstJSFiles is not cleared here, so after a repeat Build earlier files stay, though the
        ' Contains check keeps each listed once.
        If Not Children Is Nothing Then
            For Each obj As dbContainer In Children
                obj.Build()
                For Each file In obj.LstJSFiles

                    If Not LstJSFiles.Contains(file) Then
                        LstJSFiles.Add(file)
                    End If

                Next

            Next

            For Each obj As dbContainer In Children

                Jsbuilder.AppendLine(obj.FunctionCall)

            Next
            Me.FunctionCall = Jsbuilder.ToString
            Me.HTML = ToHTML()
            Me.Script = GenerateScript()
        End If

    End Sub
    Private Function GenerateScript() As String

        Dim Jsbuilder As New StringBuilder


        If Not Children Is Nothing Then

            For Each obj As dbContainer In Children

                Jsbuilder.AppendLine(obj.Script)

            Next


        End If
        Return Jsbuilder.ToString
    End Function
    Private Function ToHTML() As String

        Dim HTMLBuilder As New StringBuilder

        HTMLBuilder.AppendLine("<div class=""col-md-4 ui-sortable"">")

        For Each obj As dbContainer In Children

            HTMLBuilder.AppendLine(obj.HTML)

        Next

        HTMLBuilder.AppendLine("</div>")
        Return HTMLBuilder.ToString
    End Function
End Class
