' Wraps child dashboard objects in a titled panel and merges their output. Build builds every
' child first, then collects their script files without repeats, joins their function calls and
' scripts in child order, and nests their HTML; HTML, Script and FunctionCall are set by Build.
' The markup depends on the shared DashboardPage flags for masonry layout, pivot tables and plain
' containers.
Imports System.Text
Public Class dbContainer
    Inherits dbObjectBase

    Private Title As String
    Public Sub New(ByVal Title As String)
        Me.Title = Title
    End Sub
    Private Children As New List(Of dbObjectBase)

    Public Sub Add(ByVal o As dbObjectBase)

        Children.Add(o)

        o.Parent = Me 'the parent of the chidl is me

    End Sub

    Public Overrides Sub Build()

        Dim Jsbuilder As New StringBuilder


        ' Cleared first so a second Build starts from only the files the children report now.
        Me.LstJSFiles.Clear()
        If Not Children Is Nothing Then
            For Each obj As dbObjectBase In Children
                ' Each child is built before its HTML, Script and FunctionCall are read below and
                ' in ToHTML.
                obj.Build()
                For Each file In obj.LstJSFiles

                    If Not LstJSFiles.Contains(file) Then
                        LstJSFiles.Add(file)
                    End If

                Next
            Next
            For Each obj As dbObjectBase In Children

                ' One call per line, in the order the children were added.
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

            For Each obj As dbObjectBase In Children

                Jsbuilder.AppendLine(obj.Script)

            Next


        End If
        Return Jsbuilder.ToString
    End Function

    ''' <summary>
    ''' With neither flag set the children go inside a panel whose header shows Title; with
    ''' DoNotPlotContainer alone they go in a plain div with a top margin; when IsPivotTable is set
    ''' no wrapper is drawn. Masonry adds an outer wrapper div, a list div and one item div per
    ''' child.
    ''' </summary>
    Private Function ToHTML() As String

        Dim HTMLBuilder As New StringBuilder

        If DashboardPage.MasonryLayout = True Then
            HTMLBuilder.AppendLine("<div id=""wrapper"">")
        End If
        If DashboardPage.IsPivotTable = False AndAlso DashboardPage.DoNotPlotContainer = False Then

            HTMLBuilder.AppendLine("<div " & DashboardPage.PanelBoxStyle & " class=""panel panel-inverse"" data-sortable-id=""index-1"">")
            HTMLBuilder.AppendLine("    <div " & DashboardPage.PanelHeaderStyle & " class=""panel-heading"" >")
            HTMLBuilder.AppendLine("        <div class=""panel-heading-btn"">")
            HTMLBuilder.AppendLine("        </div>")
            HTMLBuilder.AppendLine("        <h4 " & DashboardPage.PanelTitleStyle & " class=""panel-title"" >" & Title & "</h4>")
            HTMLBuilder.AppendLine("    </div>")
            HTMLBuilder.AppendLine("    <div class=""panel-body"">")

        ElseIf DashboardPage.DoNotPlotContainer = True AndAlso DashboardPage.IsPivotTable = False Then
            HTMLBuilder.AppendLine("<div style=""margin-top:20px"">")
        End If
        If Not Children Is Nothing Then
            If (DashboardPage.MasonryLayout) = True Then
                HTMLBuilder.AppendLine("<div id=""list"">")
            End If

            For Each obj As dbObjectBase In Children
                If (DashboardPage.MasonryLayout) = True Then
                    HTMLBuilder.AppendLine("<div class=""item"">")
                End If
                HTMLBuilder.AppendLine(obj.HTML)


                If DashboardPage.MasonryLayout = True Then
                    HTMLBuilder.AppendLine("</div>")
                End If


            Next
            If (DashboardPage.MasonryLayout) = True Then
                HTMLBuilder.AppendLine("</div>")
            End If
        End If


        ' Closing tags repeat the opening conditions exactly, so each branch ends balanced; a
        ' panel with masonry closes item, list, panel-body, panel, then wrapper.
        If DashboardPage.IsPivotTable = False AndAlso DashboardPage.DoNotPlotContainer = False Then

            HTMLBuilder.AppendLine("    </div>")
            HTMLBuilder.AppendLine("</div>")
        ElseIf DashboardPage.DoNotPlotContainer = True AndAlso DashboardPage.IsPivotTable = False Then
            HTMLBuilder.AppendLine("</div>")
        End If
        If (DashboardPage.MasonryLayout) = True Then
            HTMLBuilder.AppendLine("</div>")
        End If
        Return HTMLBuilder.ToString

    End Function
End Class
