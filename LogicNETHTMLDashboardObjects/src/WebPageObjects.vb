' Holds a dashboard page's page-wide style settings and its dashboard objects, and defines style
' classes that turn whichever properties are set into text fragments through ToString. Add gives
' each object a back-reference to the page and stores it in a protected list for subclasses'
' Generate and Build overrides, which return empty strings here. FontStyle, BorderStyle and
' BackgroundStyle emit CSS declarations, while ChartBorderStyle and ChartFontStyle emit
' brace-wrapped key: value fragments. FontStyle and BackgroundStyle advance a pallet index on
' every ToString call, so the output depends on how many times it has been called.
#Region " Imports "

Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Text
Imports System.Collections.Generic


Imports System.Web.Script.Serialization

#End Region

Public Class dbPageBase
    ''' <summary>
    ''' The set compares by current culture ignoring case, so file names differing only in case are
    ''' stored once, and adding an existing name again is silently ignored.
    ''' </summary>
    Public Property LstJSFiles As New HashSet(Of String)(StringComparer.CurrentCultureIgnoreCase)
    Public Property MasonryLayout As Boolean = False
    Public Property BodyStyle As String
    Public Property BodyBackgroundStyle As String
    Public Property ChartTitleStyle As String
    Public Property ChartAxisStyle As String
    Public Property HeaderStyle As String
    Public Property HeaderStyleMobile As String
    Public Property PanelHeaderStyle As String
    Public Property PanelTitleStyle As String
    Public Property ChartBackground As String
    Public Property PanelBoxStyle As String

    Public Property DoNotPlotContainer As Boolean = True
    Public Property DefaultChartStyle As New ChartStyles
    Public Property DefaultTableStyle As New TableStyleSettings
    Public Property DefaultStatsLabelsStyle As New StatsLabelStyleSettings
    Public Property MainDomain As String = ""
    Public Property AlternateDomain As String = ""

    ''' <summary>
    ''' Add sets each object's DashboardPage before storing it here, so objects in this list can
    ''' reach the page's default styles.
    ''' </summary>
    Protected Objects As New List(Of dbObjectBase)

    ''' <summary>
    ''' The returned text includes the class attribute name and its quotes, so it can be placed
    ''' directly inside an HTML tag.
    ''' </summary>
    Public Overridable Function ContainerStyle() As String
        ContainerStyle = "class=""panel-heading"""
    End Function
    Public Overridable Function ContainerTitleStyle() As String
        ContainerTitleStyle = "class=""panel-title"""
    End Function

    Public Property TabID As String = ""

    Public Property IsSyncfusion As Boolean = True
    Public Property IsPivotTable As Boolean = False

    Public Enum enumPageTemplate
        Template1
        Template2
        Template3
        Template4
        Template5
        Template6
    End Enum
    Public Property PageTemplate As enumPageTemplate = enumPageTemplate.Template2

    ''' <summary>
    ''' Passing Nothing fails on the property assignment before anything is added; the same object
    ''' added twice appears twice in the list.
    ''' </summary>
    Public Sub Add(ByVal o As dbObjectBase)
        o.DashboardPage = Me
        Objects.Add(o)
    End Sub

    ''' <summary>
    ''' Subclasses override these to produce page output; the base versions return an empty string.
    ''' </summary>
    Public Overridable Function Generate() As String
        Return ""
    End Function
    Public Overridable Function Generate(ErrorMessage As String) As String
        Return ""
    End Function

    Public Overridable Function Build(MainDomain As String, AlternateDomain As String) As String
        Return ""
    End Function

End Class
<Serializable()>
Public Class ChartBackgroundStyle
    Inherits BackgroundStyle
    ''' <summary>
    ''' Only BackgroundColor is used, so inherited Opacity and pallet settings are ignored; for
    ''' example "#fff" yields background: "#fff" with a trailing space.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New Text.StringBuilder
        If BackgroundColor IsNot Nothing Then
            sb.Append("background: """ & BackgroundColor & """ ")
        End If
        If sb.Length > 0 Then
            Return sb.ToString
        End If
        Return ""
    End Function
End Class
<Serializable()>
Public Class ChartBorderStyle
    Inherits BorderStyle
    Public Property Opacity As String = Nothing

    ''' <summary>
    ''' Entries are joined by commas inside border:{...}; for example width "2" and color "red" give
    ''' border:{width:2 ,color:"red" } . Opacity is written unquoted, and the inherited style and
    ''' radius are not emitted.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New Text.StringBuilder
        If BorderWidth IsNot Nothing Then
            sb.Append("width:" & BorderWidth & " ")
        End If
        If BorderColor IsNot Nothing Then
            If sb.Length > 0 Then
                sb.Append(",")
            End If
            sb.Append("color:""" & BorderColor & """ ")
        End If
        If Opacity IsNot Nothing Then
            If sb.Length > 0 Then
                sb.Append(",")
            End If
            sb.Append("opacity: " & Opacity)
        End If
        If sb.Length > 0 Then
            Return "border:{" & sb.ToString & "} "
        End If
        Return ""
    End Function

End Class
<Serializable()>
Public Class ChartFontStyle
    Inherits FontStyle
    ''' <summary>
    ''' Each entry ends with a line break and is lowercased and single-quoted, so Size "12PX"
    ''' becomes size: '12px'; Italic, UnderLine and the color pallet are not emitted here.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New Text.StringBuilder

        If FontFamily IsNot Nothing Then
            If sb.Length > 0 Then
                sb.Append(",")
            End If
            sb.AppendLine("fontFamily:'" & FontFamily.ToLower & "' ")
        End If
        If Size IsNot Nothing Then
            If sb.Length > 0 Then
                sb.Append(",")
            End If
            sb.AppendLine("size: '" & Size.ToLower & "' ")
        End If

        If Weight IsNot Nothing Then
            If sb.Length > 0 Then
                sb.Append(",")
            End If
            sb.AppendLine("fontWeight: '" & Weight.ToLower & "' ")
        End If

        If Opacity IsNot Nothing Then
            If sb.Length > 0 Then
                sb.Append(",")
            End If
            sb.AppendLine("opacity: '" & Opacity.ToLower & "' ")
        End If


        If Color IsNot Nothing Then
            If sb.Length > 0 Then
                sb.Append(",")
            End If
            sb.AppendLine("color: '" & Color.ToLower & "' ")
        End If

        If sb.Length > 0 Then
            Return "font: {" & vbNewLine & sb.ToString & vbNewLine & "} "
        End If
        Return ""
    End Function
End Class
<Serializable()>
Public Class FontStyle

    ''' <summary>
    ''' A property left as Nothing is omitted from the output.
    ''' </summary>
    Public Property FontFamily As String = Nothing
    Public Property Size As String = Nothing
    Public Property Color As String = Nothing
    Public Property UnderLine As Boolean = False
    Public Property Weight As String = Nothing
    Public Property Italic As String = Nothing
    Public Property Opacity As String = Nothing

    ''' <summary>
    ''' Comma-separated list of colors; CollorPalletIndex is changed by every ToString call.
    ''' </summary>
    Public Property CollorPallet As String = Nothing
    Public Property CollorPalletIndex As Integer = 0

    ''' <summary>
    ''' Holds the last color written by ToString; it keeps its previous value when neither a pallet
    ''' nor a Color is set.
    ''' </summary>
    Private _CurrentColor As String = Nothing
    Public ReadOnly Property CurrentColor As String
        Get
            Return _CurrentColor
        End Get
    End Property
    ''' <summary>
    ''' Any non-Nothing Italic value produces italic. Weight is not lowercased, unlike the other
    ''' values, and UnderLine and Opacity are not emitted.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New Text.StringBuilder

        If FontFamily IsNot Nothing Then
            sb.Append("font-family:" & FontFamily.ToLower & "; ")
        End If

        If Size IsNot Nothing Then
            sb.Append("font-size:" & Size.ToLower & "; ")
        End If

        If Italic IsNot Nothing Then
            sb.Append("font-style:italic;")
        End If

        If Weight IsNot Nothing Then
            sb.Append("font-weight:" & Weight & ";")
        End If

        If CollorPallet IsNot Nothing Then
            Dim ColorPallet As String() = Split(CollorPallet, ",")
            ' The index wraps to 0 once it passes UBound of the split array. Entries are split on
            ' "," with no trimming, so spaces around names are kept in the CSS.
            If CollorPalletIndex > UBound(ColorPallet) Then
                CollorPalletIndex = 0
            End If
            ' With pallet "red,blue" and index 0, the first call writes red and moves to 1, the
            ' second writes blue and moves to 2, and the third wraps back to red. Pallet colors
            ' keep their original case.
            sb.Append("color: " & ColorPallet(CollorPalletIndex) & "; ")
            _CurrentColor = ColorPallet(CollorPalletIndex)
            CollorPalletIndex += 1
        Else
            If Color IsNot Nothing Then
                sb.Append("color:" & Color.ToLower & "; ")
                _CurrentColor = Color.ToLower

            End If
        End If

        If sb.Length > 0 Then
            Return sb.ToString
        End If
        Return ""
    End Function
End Class
<Serializable()>
Public Class BorderStyle

    Public Enum enumBorderType
        All
        top
        bottom
        left
        right
    End Enum
    Public Property BorderStyle As String = Nothing
    Public Property BorderColor As String = Nothing
    Public Property BorderWidth As String = Nothing
    Public Property BorderRadius As BorderRadiusStyle = Nothing
    ''' <summary>
    ''' Defaults to All, the first enum value, so an unset type writes a plain border declaration.
    ''' </summary>
    Public Property BorderType As enumBorderType

    <Serializable()>
    Public Class BorderRadiusStyle
        Public Property All As String = Nothing

        ''' <summary>
        ''' Returns an empty string when All is Nothing.
        ''' </summary>
        Public Overrides Function ToString() As String

            Dim bs As String = ""

            Dim sb As New Text.StringBuilder

            If All IsNot Nothing Then
                sb.Append("border-radius:" & All.ToString & ";")
            End If

            Return sb.ToString

        End Function
    End Class


    ''' <summary>
    ''' Parts are written in style, width, color order: "solid", "1px" and "#ccc" with type All give
    ''' " border: solid 1px #ccc ;", and with type top give " border-top: ...". The radius is
    ''' appended even when no other border part is set.
    ''' </summary>
    Public Overrides Function ToString() As String

        Dim bs As String = ""
        Dim fs As String = ""

        Dim sb As New Text.StringBuilder
        If BorderStyle IsNot Nothing Then
            sb.Append(BorderStyle & " ")
        End If

        If BorderWidth IsNot Nothing Then
            sb.Append(BorderWidth & " ")
        End If

        If BorderColor IsNot Nothing Then
            sb.Append(BorderColor & " ")
        End If

        If sb.Length > 0 Then
            Select Case BorderType
                Case enumBorderType.All
                    fs = " border: " & sb.ToString & ";"
                Case Else
                    fs = " border-" & BorderType.ToString & ": " & sb.ToString & ";"
            End Select
        End If

        If BorderRadius IsNot Nothing Then
            bs = BorderRadius.ToString
            fs &= bs


        End If

        Return fs

    End Function
End Class
<Serializable()>
Public Class BackgroundStyle

    Public Property BackgroundColor As String = Nothing
    Public Property Opacity As String = Nothing

    Public Property BackgroundColorPallet As String = Nothing

    Public Property PalletIndex As Integer = 0

    ''' <summary>
    ''' A pallet takes priority over BackgroundColor; PalletIndex advances and wraps on each call
    ''' exactly as in FontStyle. Opacity is appended independently of which background was chosen.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New Text.StringBuilder
        If BackgroundColorPallet IsNot Nothing Then
            Dim ColorPallet As String() = Split(BackgroundColorPallet, ",")
            If PalletIndex > UBound(ColorPallet) Then
                PalletIndex = 0
            End If
            sb.Append("background: " & ColorPallet(PalletIndex) & "; ")
            PalletIndex += 1
        Else
            If BackgroundColor IsNot Nothing Then
                sb.Append("background: " & BackgroundColor & "; ")
            End If
        End If

        If Opacity IsNot Nothing Then
            sb.Append("opacity: " & Opacity & "; ")
        End If

        If sb.Length > 0 Then
            Return sb.ToString
        End If

        Return ""

    End Function
End Class
<Serializable()>
Public Class ChartStyles

    ''' <summary>
    ''' Each nested style is created up front so callers can set its properties without checking for
    ''' Nothing.
    ''' </summary>
    Public Property Border As New ChartBorderStyle
    Public Property xAxis As New ChartAxisStyles
    Public Property yAxis As New ChartAxisStyles
    Public Property Background As New ChartBackgroundStyle
    Public Property Title As New ChartTitleStyles
    Public Property Legend As New ChartLegendStyles

    Public Property ColorPallet As String
    Public Property Theme As String

End Class
