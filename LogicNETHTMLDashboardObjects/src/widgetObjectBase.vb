''' <summary>
''' Base of the widget objects (widgetSimpleLabel): a dashboard object whose texts go into the
''' page as HTML.
''' </summary>
Public MustInherit Class widgetObjectBase
    Inherits dbObjectBase

    Protected Function GetFormattedText(Value As String) As String
        Return System.Net.WebUtility.HtmlEncode(Value)
    End Function
End Class
