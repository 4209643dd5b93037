' Renders a circular liquid-fill gauge for the single Percentage value using the
' liquidFillGauge.js plugin. Build resets ErrorMessage, then GenScript applies the scheme colors
' and template defaults and emits top-level statements that build a config object and call
' loadLiquidFillGauge. ToHTML then emits either the target svg or an error box. DataSource is not
' read, so the gauge shows whatever Percentage holds at build time. Results are copied onto an
' attached BaseChart, whose Parent is borrowed first.
Imports System
Imports System.Text
Imports System.Web.Script.Serialization
Imports System.Web
Imports Logic.NET.DataSetQueryEngine

Public Class d3LiquidFillGauge : Inherits dbChartBase

    ' you can set a percentage that you display inside a circle.
    Public Percentage As Double

    Public Enum enumTemplate
        Template1 = 0
        Template2 = 1
        Template3 = 2
        Template4 = 3
        Template5 = 4
        Template6 = 5
    End Enum
    Public Enum enumColorScheme
        Blue = 0
        Coral = 1
        GoldenBrown = 2
        Olive = 3
        Custom = 4
    End Enum
    Public Property Template As enumTemplate = enumTemplate.Template1
    Public Property ColorScheme As enumColorScheme = enumColorScheme.Blue
    Public Property displayPercent As Boolean = True
    Public Overrides Sub Build()


        If BaseChart IsNot Nothing Then
            If Parent Is Nothing Then
                Parent = BaseChart.Parent
            End If
        End If

        LstJSFiles.Clear()
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/d3/d3.min.js""></script>")
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/nvd3/build/nv.d3.js""></script>")
        LstJSFiles.Add("<script src=""<<DOMAIN>>Content/assets/plugins/d3/liquidFillGauge.js""></script>")

        ErrorMessage = ""
        Script = GenScript()

        ' The script is plain top-level statements rather than a named function, so there is
        ' nothing to call and FunctionCall stays empty even on success.
        FunctionCall = ""


        HTML = ToHTML()


        If BaseChart IsNot Nothing Then
            BaseChart.HTML = HTML
            BaseChart.Script = Script
            BaseChart.FunctionCall = FunctionCall
            BaseChart.LstJSFiles = LstJSFiles
        End If

    End Sub

    Private Function ToHTML() As String
        Dim sb As New StringBuilder

        If Trim(ErrorMessage) <> "" Then
            sb.AppendLine("<div id=""" & ID & "_error"" class=""" & ChartHeightStyle & """ " & " style=""padding: 0px; position: relative;"">")
            sb.AppendLine(ErrorMessage)
            sb.AppendLine("</div>")
        Else
            ' loadLiquidFillGauge receives this id, so the svg must carry the same ID used in the
            ' script; its size is fixed at 97% wide by 250 high.
            sb.AppendLine("<svg id=""" & ID & """ width=""97%"" height=""250"";></svg>")

        End If

        Dim HTML As String = sb.ToString
        If Parent Is Nothing Then
            HTML = "<div class=""col-md-3 col-sm-6"">" & vbNewLine & sb.ToString & "</div>"
        End If

        Return HTML
    End Function

    ''' <summary>
    ''' GenScript overwrites these colors for every scheme except Custom, so caller-set values only
    ''' reach the output when ColorScheme is Custom.
    ''' </summary>
    Public Property CircleColorHTML As String = "#FF7777"
    Public Property textColorHTML As String = "#FF4444"
    Public Property waveTextColorHTML As String = "#FFAAAA"
    Public Property waveColorHTML As String = "#FFDDDD"
    ''' <summary>
    ''' Zero means "use the template default": GenScript replaces zero with the chosen template's
    ''' value and stores it back. After one build the property is non-zero, so a later template
    ''' change keeps the earlier value.
    ''' </summary>
    Public Property waveAnimateTime As Integer = 0
    Public Property wavecount As Integer = 0
    Private Function GenScript() As String

        Try


            Dim sb As New StringBuilder

            Select Case ColorScheme
                Case enumColorScheme.Blue
                    CircleColorHTML = "#FF7777"
                    textColorHTML = "#FF4444"
                    waveTextColorHTML = "#FFAAAA"
                    waveColorHTML = "#FFDDDD"
                Case enumColorScheme.Coral
                    CircleColorHTML = "#D4AB6A"
                    textColorHTML = "#553300"
                    waveTextColorHTML = "#805615"
                    waveColorHTML = "#AA7D39"
                Case enumColorScheme.GoldenBrown
                    CircleColorHTML = "#808015"
                    textColorHTML = "#555500"
                    waveTextColorHTML = "#FFFFAA"
                    waveColorHTML = "#AAAA39"
                Case enumColorScheme.Olive
                    CircleColorHTML = "#6DA398"
                    textColorHTML = "#0E5144"
                    waveTextColorHTML = "#6DA398"
                    waveColorHTML = "#246D5F"
            End Select

            ' Every variable name is suffixed with ID, so several gauges can share one page
            ' without their config or gauge variables colliding. liquidFillGaugeDefaultSettings
            ' supplies the base config that the lines below override.
            sb.AppendLine("var config" & ID & " = liquidFillGaugeDefaultSettings();")
            sb.AppendLine("config" & ID & ".circleColor = """ & CircleColorHTML & """;")
            sb.AppendLine("config" & ID & ".textColor = """ & textColorHTML & """;")
            sb.AppendLine("config" & ID & ".waveTextColor = """ & waveTextColorHTML & """;")
            sb.AppendLine("config" & ID & ".waveColor = """ & waveColorHTML & """;")

            ' Templates set layout options and fill in the animation defaults. For example,
            ' Template3 with both properties left at 0 ends with waveAnimateTime 5000 and
            ' wavecount 3. Template5 sets no wave-count default and Template6 matches no case, so
            ' their values stay as the caller left them.
            Select Case Template
                Case enumTemplate.Template1
                    If waveAnimateTime = 0 Then waveAnimateTime = 1000
                    If wavecount = 0 Then wavecount = 1
                    sb.AppendLine("config" & ID & ".circleThickness = 0.2;")
                    sb.AppendLine("config" & ID & ".textVertPosition = 0.2;")
                Case enumTemplate.Template2
                    If waveAnimateTime = 0 Then waveAnimateTime = 2000
                    If wavecount = 0 Then wavecount = 1

                    sb.AppendLine("config" & ID & ".circleThickness = 0.1;")
                    sb.AppendLine("config" & ID & ".circleFillGap  = 0.2;")
                    sb.AppendLine("config" & ID & ".textVertPosition = 0.8;")
                    sb.AppendLine("config" & ID & ".waveHeight = 0.3;")

                Case enumTemplate.Template3
                    If waveAnimateTime = 0 Then waveAnimateTime = 5000
                    If wavecount = 0 Then wavecount = 3
                    sb.AppendLine("config" & ID & ".circleThickness = 0.1;")
                    sb.AppendLine("config" & ID & ".textVertPosition = 0.8;")
                    sb.AppendLine("config" & ID & ".waveHeight = 0.05;")
                    sb.AppendLine("config" & ID & ".waveCount = 1;")
                    sb.AppendLine("config" & ID & ".waveAnimate  = true;")
                    sb.AppendLine("config" & ID & ".waveRise  = false;")
                    sb.AppendLine("config" & ID & ".waveHeightScaling   = true;")
                    sb.AppendLine("config" & ID & ".textSize = 0.75;")

                Case enumTemplate.Template4
                    If waveAnimateTime = 0 Then waveAnimateTime = 4000
                    If wavecount = 0 Then wavecount = 2

                    sb.AppendLine("config" & ID & ".circleThickness = 0.4;")
                    sb.AppendLine("config" & ID & ".textVertPosition = 0.52;")
                    sb.AppendLine("config" & ID & ".waveHeight = 0;")
                    sb.AppendLine("config" & ID & ".waveAnimate  = false;")
                    sb.AppendLine("config" & ID & ".waveRise  = false;")
                    sb.AppendLine("config" & ID & ".waveHeightScaling   = true;")
                    sb.AppendLine("config" & ID & ".textSize = 0.75;")
                    sb.AppendLine("config" & ID & ".waveOffset =0.25;")

                Case enumTemplate.Template5
                    If waveAnimateTime = 0 Then waveAnimateTime = 2000
                    sb.AppendLine("config" & ID & ".circleThickness = 0.2;")
                    sb.AppendLine("config" & ID & ".textVertPosition = 0.2;")


            End Select

            ' This line is emitted after the template block, so it is the waveCount value the
            ' config holds when the gauge loads.
            sb.AppendLine("config" & ID & ".waveCount = " & wavecount & ";")

            sb.AppendLine("config" & ID & ".displayPercent =" & If(displayPercent, "true", "false") & ";")
            sb.AppendLine("config" & ID & ".waveAnimateTime = " & waveAnimateTime & ";")
            ' Percentage is written with the invariant culture so a fractional value keeps a dot
            ' as its decimal separator in JavaScript.
            sb.AppendLine("var gauge" & ID & " = loadLiquidFillGauge(""" & ID & """, " & Percentage.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",config" & ID & ");")


            Return sb.ToString

        Catch ex As Exception
            ErrorMessage = "Not Data Available"
        End Try

        Return ""
    End Function

    Public Sub New()

        If Trim(_ID) = "" Then
            ' A preset ID is kept; otherwise 'c_' plus a hyphen-free GUID is used, which also
            ' keeps config<ID> and gauge<ID> valid JavaScript names.
            _ID = "c_" & Guid.NewGuid.ToString("N")
        End If
    End Sub

End Class
