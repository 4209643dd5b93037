''' <summary>
''' Supplies client-side colours for dashboard charts. ColorScript returns JavaScript that defines
''' named hex colour variables. ColorGenerator hands out those names one at a time so successive
''' series differ. It keeps the positions it has already returned and falls back to the first name
''' when it cannot find a new one.
''' </summary>
Public Class HTMLHelper
    ''' <summary>
    ''' The text is meant for a page script. Entries down to red form one var statement joined by
    ''' commas, and the later names are assigned in statements of their own.
    ''' </summary>
    Public Shared Function ColorScript() As String
        Dim sb As New System.Text.StringBuilder()
        sb.AppendLine("var blue = '#348fe2',")
        sb.AppendLine("blueLight = '#5da5e8',")
        sb.AppendLine("blueDark = '#1993E4',")
        sb.AppendLine("aqua = '#49b6d6',")
        sb.AppendLine("aquaLight = '#6dc5de',")
        sb.AppendLine("aquaDark = '#3a92ab',")
        sb.AppendLine("green = '#00acac',")
        sb.AppendLine("greenLight = '#33bdbd',")
        sb.AppendLine("greenDark = '#008a8a',")
        sb.AppendLine("orange = '#f59c1a',")
        sb.AppendLine("orangeLight = '#f7b048',")
        sb.AppendLine("orangeDark = '#c47d15',")
        sb.AppendLine("dark = '#2d353c',")
        sb.AppendLine("grey = '#b6c2c9',")
        sb.AppendLine("purple = '#727cb6',")
        sb.AppendLine("purpleLight = '#8e96c5',")
        sb.AppendLine("purpleDark = '#5b6392',")
        sb.AppendLine("red = '#ff5b57';")
        sb.AppendLine("IndianRed = '#cd5c5c';")
        sb.AppendLine("Indigo = '#4b0082';")
        sb.AppendLine("LightCoral = '#f08080';")

        sb.AppendLine("MediumOrchid = '#ba55d3';")
        sb.AppendLine("MediumTurquoise  = '#48d1cc';")
        sb.AppendLine("OrangeRed  = '#ff4500';")
        Return sb.ToString()
    End Function
    Public Class ColorGenerator

        ''' <summary>
        ''' Belongs to each generator instance and is never cleared, so no position repeats across
        ''' all calls on one generator.
        ''' </summary>
        Private UsedIndexes As New System.Collections.Generic.HashSet(Of Integer)()
        Private LstColors As System.Collections.Generic.List(Of String)
        Public Function NextColor() As String
            If LstColors Is Nothing Then
                LstColors = New System.Collections.Generic.List(Of String)()
                With LstColors
                    .Add("blue")
                    .Add("MediumTurquoise")
                    .Add("blueDark ")
                    .Add("OrangeRed")
                    .Add("aqua ")
                    .Add("aquaLight ")
                    .Add("orangeDark")
                    .Add("green")
                    .Add("greenDark")
                    .Add("orange")
                    .Add("orangeLight")
                    .Add("aquaDark")
                    .Add("dark")
                    .Add("grey")
                    .Add("greenLight")
                    .Add("purple")
                    .Add("blueLight ")
                    .Add("purpleDark")
                    .Add("red")
                    .Add("IndianRed")
                    .Add("Indigo")
                    .Add("LightCoral")
                    .Add("purpleLight")
                    .Add("MediumOrchid")
                End With
            End If
            Dim lp As Integer = 0
            Do
                Dim r As Random = New Random()
                ' Random.Next excludes its upper bound, so with 24 names this picks 1 to 22. The
                ' first and last entries are never chosen here.
                Dim index As Integer = r.[Next](1, LstColors.Count - 1)
                If (Not UsedIndexes.Contains(index)) Then
                    UsedIndexes.Add(index)
                    Return LstColors(index)
                End If
                ' Each attempt creates a new Random with a time-based seed, and the pause lets the
                ' seed change. Twenty misses cost about one second.
                Threading.Thread.Sleep(50)
                lp += 1
                If lp >= 20 Then Exit Do
            Loop
            ' Reached after 20 misses, for example once all 22 pickable positions are used, so
            ' later calls return blue.
            Return LstColors(0)

        End Function

    End Class
End Class
