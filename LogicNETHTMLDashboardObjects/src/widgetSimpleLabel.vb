' Renders a single dashboard label as an HTML fragment. Build stores in the inherited HTML
' property whatever ToHTML returns. ToHTML turns the caption and value style objects into inline
' CSS strings through their ToString. It writes the caption and value into separate buffers and
' then joins them inside one div, in an order chosen by the caption alignment. ToHTML can also
' change Value.Alignment, so the settings hold different values after a build.
Imports System.Xml.Serialization
Imports Logic.NET.DataSetQueryEngine

Public Class widgetSimpleLabel
    Inherits widgetObjectBase

    Public Property Caption As New LabelCaption
    Public Property Value As New LabelValue
    Public Property Border As BorderStyle = Nothing
    Public Property Background As BackgroundStyle = Nothing


    Public Overrides Sub Build()

        ' HTML is regenerated and overwritten on every call, so changes to Caption or Value show
        ' up only after Build runs again.
        HTML = ToHTML()
    End Sub

    Private Function ToHTML() As String

        Dim html As New Text.StringBuilder
        Dim captionbg As String = ""
        Dim captionfont As String = ""
        Dim captioncolor As String = ""
        Dim captionborder As String = ""
        Dim captionalignmant As String = ""

        Dim valuebg As String = ""
        Dim valuefont As String = ""
        Dim valuecolor As String = ""
        Dim valuealignmant As String = ""

        Dim html_caption As New Text.StringBuilder
        Dim html_value As New Text.StringBuilder
        Dim gdup_text As String = ""
        Dim wsize As String = "5x"


        If Not Caption.Background Is Nothing Then
            captionbg = Caption.Background.ToString
        End If
        If Not Caption.Font Is Nothing Then
            captionfont = Caption.Font.ToString
            If Not Caption.Font.CurrentColor Is Nothing Then
                captioncolor = Caption.Font.CurrentColor
            End If
        End If

        If Not Value.Background Is Nothing Then
            valuebg = Value.Background.ToString
        End If


        If Not Caption.Border Is Nothing Then
            captionborder = Caption.Border.ToString
        End If

        ' Left is the enum default (0) and emits no float. Any other value becomes a CSS float
        ' from its name: for example, right gives "float:right;".
        If Caption.Alignment <> widgetSimpleLabel.enumWidgetLabelAlignment.left Then
            captionalignmant = "float:" & Caption.Alignment.ToString & ";"
        End If

        ' A right-aligned caption forces the value to right as well. This assignment stays on the
        ' Value object after the build, so later builds keep it even if the caption is changed
        ' back.
        If Caption.Alignment = widgetSimpleLabel.enumWidgetLabelAlignment.right Then
            Value.Alignment = widgetSimpleLabel.enumWidgetLabelAlignment.right
        End If

        If Not Value.Font Is Nothing Then
            valuefont = Value.Font.ToString
            If Not Value.Font.CurrentColor Is Nothing Then
                valuecolor = Value.Font.CurrentColor
            End If
        End If

        ' The float for the value is worked out only after the override above, so a right caption
        ' always yields "float:right;" here.
        If Value.Alignment <> widgetSimpleLabel.enumWidgetLabelAlignment.left Then
            gdup_text = "float:" & Value.Alignment.ToString & ";"
        End If

        html.Append("<div>")
        ' The VB Trim function returns an empty string for Nothing, so a null or whitespace-only
        ' caption is left out entirely.
        If Not Trim(Caption.Text) = "" Then

            ' Each wrapper opens only when its style string is non-blank, and it is closed by the
            ' same test further down, which keeps the tags balanced.
            If Not Trim(captionborder) = "" Then
                html_caption.AppendLine("    <div style=""" & captionborder & """ > ")
            End If
            If Not Trim(captionbg) = "" Then
                html_caption.AppendLine("    <span style=""" & captionbg & captionalignmant & """ > ")
            End If
            html_caption.AppendLine("                    <span style=""" & captionfont.ToString & captionalignmant & """ > " & GetFormattedText(Caption.Text) & "</span>")

            If Not Trim(captionbg) = "" Then
                html_caption.AppendLine("</span>")
            End If
            If Not Trim(captionborder) = "" Then
                html_caption.AppendLine("    </div> ")
            End If

        End If


        'value
        If Not Trim(Value.Text) = "" Then
            If Not Trim(valuebg) = "" Then
                html_value.AppendLine("    <span style=""" & valuebg + gdup_text & """ > ")
            End If
            ' The link is HTML-encoded before it goes into the href attribute. A blank or null
            ' link falls through to a plain span with no anchor.
            If Not Trim(Value.Link) = "" Then
                Dim vltext As String = "<a href=""" & System.Net.WebUtility.HtmlEncode(Value.Link) & """>" & GetFormattedText(Value.Text)
                vltext = vltext & "</a>"
                html_value.AppendLine("                    <span style=""" & valuefont.ToString & gdup_text & """ > " & vltext & "</span>")
            Else
                html_value.AppendLine("                    <span style=""" & valuefont.ToString & gdup_text & """ > " & GetFormattedText(Value.Text) & "</span>")
            End If

            If Not Trim(valuebg) = "" Then
                html_value.AppendLine("</span>")
            End If
        End If

        ' A right-aligned caption reverses the output order, so the value markup comes before the
        ' caption markup inside the div.
        If Caption.Alignment = enumWidgetLabelAlignment.right Then
            html.AppendLine(html_value.ToString)
            html.AppendLine(html_caption.ToString)
        Else
            html.AppendLine(html_caption.ToString)
            html.AppendLine(html_value.ToString)
        End If

        html.AppendLine("</div>")
        Return html.ToString
    End Function

    ''' <summary>
    ''' Names are emitted verbatim into the float CSS, so renaming a member changes the generated
    ''' style.
    ''' </summary>
    Public Enum enumWidgetLabelAlignment
        left
        center
        right
    End Enum

    Public Class LabelCaption
        Public Property Text As String
        Public Property Font As FontStyle
        Public Property Alignment As enumWidgetLabelAlignment
        Public Property Background As BackgroundStyle = Nothing
        Public Property Border As BorderStyle = Nothing
        Public Property Icon As dbIconInfo = Nothing
    End Class

    Public Class LabelValue
        Public Property Text As String
        Public Property Link As String

        Public Property Font As FontStyle
        Public Property Alignment As enumWidgetLabelAlignment
        Public Property Background As BackgroundStyle = Nothing
        Public Property Border As BorderStyle = Nothing
        Public Property Icon As dbIconInfo = Nothing
    End Class
End Class
