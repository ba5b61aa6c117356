''' <summary>
''' What the live data windows show: channels 0-7 are the inputs, 8-15 the outputs, read from the
''' values serialcomms decodes into Module1. Status bits show as On or Off.
''' </summary>
Module livedata
    Public ReadOnly channelnames() As String = {"RPM", "Load", "Throttle", "Coolant", "Air temp", "Battery", "AFR", "O2 sensor",
        "Advance", "Dwell", "Output 1", "Output 2", "Rev limiter", "Launch control", "Gear cut", "Transient adv."}
    Private ReadOnly formats() As String = {"0", "0", "0'%'", "0'°C'", "0'°C'", "0.0' V'", "0.0", "0.00' V'",
        "0'°'", "0.0' ms'", "'On';;'Off'", "'On';;'Off'", "'On';;'Off'", "'On';;'Off'", "'On';;'Off'", "0'°'"}
    ' A bar is full at these values.
    Private ReadOnly fullscale() As Double = {10000, 100, 100, 120, 120, 16, 20, 1, 60, 10, 1, 1, 1, 1, 1, 20}

    Public Function channels() As Double()
        Return New Double() {rpm, loadvalue, throttle, coolant, airtemperature, battery, afrvalue, o2volts, advance, dwell,
            ecustatus And 1, ecustatus >> 1 And 1, ecustatus >> 2 And 1, ecustatus >> 3 And 1, ecustatus >> 4 And 1, transientadv}
    End Function

    ''' <summary>Channels first to first+7, one a line: their names, or the values v gives in their units.</summary>
    Public Function channellines(ByVal first As Integer, Optional ByVal v() As Double = Nothing) As String
        Dim s(7) As String
        For i As Integer = 0 To 7
            s(i) = If(v Is Nothing, channelnames(first + i), v(first + i).ToString(formats(first + i)))
        Next
        Return String.Join(vbCrLf, s)
    End Function

    ''' <summary>Eight labels, each with a bar under it, added to f.</summary>
    Public Function makebars(ByVal f As Form) As Control()
        Dim c(15) As Control
        For i As Integer = 0 To 7
            c(i) = New Label With {.Location = New Point(8, 6 + i * 36), .AutoSize = True}
            c(i + 8) = New ProgressBar With {.Location = New Point(8, 22 + i * 36), .Size = New Size(200, 14)}
        Next
        f.Controls.AddRange(c)
        Return c
    End Function

    Public Sub showbars(ByVal c() As Control, ByVal first As Integer)
        Dim v() As Double = channels()
        For i As Integer = 0 To 7
            c(i).Text = channelnames(first + i) & ": " & v(first + i).ToString(formats(first + i))
            CType(c(i + 8), ProgressBar).Value = Math.Max(0, Math.Min(100, v(first + i) * 100 / fullscale(first + i)))
        Next
    End Sub

    ''' <summary>
    ''' Widens lo and hi (Nothing after a reset) by the readings while the ECU is online, and shows
    ''' channels first to first+7 of them under the headings of two labels.
    ''' </summary>
    Public Sub showminmax(ByVal first As Integer, ByRef lo() As Double, ByRef hi() As Double, ByVal lows As Label, ByVal highs As Label)
        If ecuonline Then
            Dim v() As Double = channels()
            If lo Is Nothing Then lo = v.Clone() : hi = v.Clone()
            For i As Integer = 0 To 15
                lo(i) = Math.Min(lo(i), v(i))
                hi(i) = Math.Max(hi(i), v(i))
            Next
        End If
        lows.Text = "Lowest" & If(lo Is Nothing, "", vbCrLf & channellines(first, lo))
        highs.Text = "Highest" & If(hi Is Nothing, "", vbCrLf & channellines(first, hi))
    End Sub
End Module
