' Renders the tabular DataSource as a static HTML table that needs no script. Build clears the
' script-file list and the Script and FunctionCall fields, then fills HTML from ToHTML only when a
' data source is present. ToHTML writes a header row from the column names and one body row per
' data row, with an optional leading running-number column. Header and cell text are HTML-encoded,
' and TableStyle flags choose the extra CSS classes.
Imports System.Text

Public Class dbTable
    Inherits dbChartBase
    Public Property AddSerialNumber As Boolean
    ''' <summary>
    ''' With no data source, all three outputs are empty strings, so the table adds nothing to the
    ''' page. LstJSFiles is cleared in both branches because a plain table loads no script files.
    ''' </summary>
    Public Overrides Sub Build()
        LstJSFiles.Clear()
        If DataSource Is Nothing Then
            Script = ""
            FunctionCall = ""
            HTML = ""
        Else
            Script = ""
            FunctionCall = ""
            HTML = ToHTML()
        End If
    End Sub
    Private Function ToHTML() As String
        Dim HH = New StringBuilder
        Dim HHS = New StringBuilder
        Dim HHR = New StringBuilder
        Dim CLS = New StringBuilder
        ' Each enabled flag appends its class with padding spaces. For example, Hover and Striped
        ' give class="table  table-hover  table-striped ".
        If TableStyle.Hover Then CLS.Append(" table-hover ")
        If TableStyle.Condensed Then CLS.Append(" table-condensed ")
        If TableStyle.Border Then CLS.Append(" table-bordered ")
        If TableStyle.Striped Then CLS.Append(" table-striped ")
        HH.AppendLine("<table class=""table " & CLS.ToString & """>")
        HHS.AppendLine("   <thead>")
        HHS.AppendLine("       <tr>")
        Dim cnt = 1
        If AddSerialNumber Then
            HHS.AppendLine("           <th>#</th>")
        End If
        For Each col As DataColumn In DataSource.Columns
            HHS.AppendLine("           <th>" & System.Net.WebUtility.HtmlEncode(col.ColumnName) & "</th>")
        Next
        HHS.AppendLine("       </tr>")
        HHS.AppendLine("   </thead>")
        HH.AppendLine(HHS.ToString)
        HHS = New StringBuilder
        HHS.AppendLine("   <tbody>")
        cnt = 1
        For Each row In DataSource.Rows
            HHR = New StringBuilder

            HHR.AppendLine("<tr>")
            If AddSerialNumber Then
                ' cnt is reset to 1 before the body loop, so the # column reads 1, 2, 3 in row
                ' order whatever keys the data holds.
                HHR.AppendLine("<td>" & cnt & "</td>")
            End If
            For Each col As DataColumn In DataSource.Columns
                ' Cell and header text is HTML-encoded, so "a<b" reaches the markup as "a&lt;b".
                HHR.AppendLine("<td>" & System.Net.WebUtility.HtmlEncode("" & row(col.ColumnName)) & "</td>")
            Next
            HHR.AppendLine("</tr>")
            HHS.AppendLine(HHR.ToString)
            cnt += 1
        Next
        HHS.AppendLine("   </tbody>")
        HH.AppendLine(HHS.ToString)
        HH.AppendLine("</table>")
        Return HH.ToString
    End Function
    Public Property TableStyle As New TableStyleSettings

    Public Sub New()
        ' A value already in _ID is kept. Otherwise a new GUID in N format (32 hex digits, no
        ' dashes) with a c_ prefix gives the table a unique id.
        If Trim(_ID) = "" Then _ID = "c_" & System.Guid.NewGuid.ToString("N")
    End Sub
End Class
