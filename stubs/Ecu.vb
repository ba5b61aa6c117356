' A plain stand-in for the ignition ECU, which is a device and is not here. It speaks the ECU's
' link on standard input/output (socat puts it behind a pseudo-terminal named COM1). Its state
' lives in the folder given as its argument: flash.bin (pages 0-8, 256 bytes each), ram.bin (the
' RAM page's number, then its 256 bytes) and inputs.txt (key=value sensor readings and status
' bits, edited by a person while it runs).
Imports System.IO

Module Ecu
    Dim dir As String
    Dim flash(8)() As Byte
    Dim ram(255) As Byte
    Dim rampage As Integer
    Dim sin As Stream

    Sub Main(ByVal args() As String)
        dir = If(args.Length > 0, args(0), ".")
        Dim f As String = Path.Combine(dir, "flash.bin")
        Dim data() As Byte = If(File.Exists(f), File.ReadAllBytes(f), New Byte(9 * 256 - 1) {})
        For p As Integer = 0 To 8
            flash(p) = New Byte(255) {}
            Array.Copy(data, p * 256, flash(p), 0, Math.Min(256, Math.Max(0, data.Length - p * 256)))
        Next
        If Not File.Exists(f) Then
            ' Blank pages, but with workable sites: 500-9000 rpm, 7-98 kPa, 4 cylinders, 36-1 teeth.
            For i As Integer = 0 To 17
                flash(2)(i) = CByte(5 * (i + 1))
            Next
            For i As Integer = 0 To 13
                flash(2)(18 + i) = CByte(7 * (i + 1))
            Next
            flash(2)(33) = 4
            flash(2)(34) = 36
            flash(2)(35) = 1
            SaveFlash()
        End If
        ' At power-up the RAM page holds flash page 0.
        ram = CType(flash(0).Clone(), Byte())
        sin = Console.OpenStandardInput()
        Dim sout As Stream = Console.OpenStandardOutput()
        Do
            Dim c As Integer = sin.ReadByte()
            If c < 0 Then Exit Do
            Select Case c
                Case AscW("v")
                    Send(sout, Text.Encoding.ASCII.GetBytes((flash(2)(33) & " cylinder ignition").PadRight(30)))
                Case AscW("A") To AscW("I")
                    rampage = c - AscW("A")
                    ram = CType(flash(rampage).Clone(), Byte())
                    SaveRam()
                    Send(sout, New Byte() {1})
                Case AscW("r")
                    Send(sout, ram)
                Case AscW("w")
                    ram = ReadBytes(256)
                    SaveRam()
                Case AscW("c")
                    Dim b() As Byte = ReadBytes(2)
                    ram(b(0)) = b(1)
                    SaveRam()
                Case AscW("b")
                    flash(rampage) = CType(ram.Clone(), Byte())
                    SaveFlash()
                    Send(sout, New Byte() {1})
                Case AscW("a")
                    Send(sout, Frame())
                Case AscW("t")
                    Send(sout, Teeth())
            End Select
        Loop
    End Sub

    Sub Send(ByVal o As Stream, ByVal b() As Byte)
        o.Write(b, 0, b.Length)
        o.Flush()
    End Sub

    Function ReadBytes(ByVal n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Dim got As Integer = 0
        While got < n
            Dim r As Integer = sin.Read(b, got, n - got)
            If r <= 0 Then End
            got += r
        End While
        Return b
    End Function

    Sub SaveFlash()
        Dim all As New List(Of Byte)
        For Each p As Byte() In flash
            all.AddRange(p)
        Next
        File.WriteAllBytes(Path.Combine(dir, "flash.bin"), all.ToArray())
    End Sub

    Sub SaveRam()
        Dim all As New List(Of Byte)
        all.Add(CByte(rampage))
        all.AddRange(ram)
        File.WriteAllBytes(Path.Combine(dir, "ram.bin"), all.ToArray())
    End Sub

    Function Inputs() As Dictionary(Of String, Double)
        Dim d As New Dictionary(Of String, Double)
        Dim f As String = Path.Combine(dir, "inputs.txt")
        If File.Exists(f) Then
            For Each l As String In File.ReadAllLines(f)
                Dim kv() As String = l.Split("="c)
                Dim v As Double
                If kv.Length = 2 AndAlso Double.TryParse(kv(1).Trim(), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, v) Then d(kv(0).Trim().ToLower()) = v
            Next
        End If
        Return d
    End Function

    Function Value(ByVal d As Dictionary(Of String, Double), ByVal k As String, Optional ByVal scale As Double = 1, Optional ByVal offset As Double = 0) As Byte
        Dim v As Double = 0
        d.TryGetValue(k, v)
        Return CByte(Math.Max(0, Math.Min(255, Math.Round(v * scale + offset))))
    End Function

    ' Index of the highest site at or below v.
    Function Site(ByVal first As Integer, ByVal count As Integer, ByVal v As Double) As Integer
        Dim s As Integer = 0
        For i As Integer = 0 To count - 1
            If flash(2)(first + i) <= v Then s = i
        Next
        Return s
    End Function

    Function Frame() As Byte()
        Dim d As Dictionary(Of String, Double) = Inputs()
        Dim rpm As Integer = CInt(Math.Max(0, Math.Min(65535, If(d.ContainsKey("rpm"), d("rpm"), 0))))
        Dim status As Byte = Value(d, "status")
        Dim load As Byte = If(flash(2)(32) = 1, Value(d, "throttle"), Value(d, "load"))
        Dim sp As Integer = Site(0, 18, rpm / 100)
        Dim ld As Integer = Site(18, 14, load)
        Dim mp As Integer = If((status And 32) <> 0, 1, 0)
        Dim map() As Byte = If(rampage = mp, ram, flash(mp))
        Return New Byte() {CByte(rpm And 255), CByte(rpm >> 8), Value(d, "load"), Value(d, "throttle"),
            Value(d, "coolant", 1, 40), Value(d, "air", 1, 40), Value(d, "battery", 10), Value(d, "o2", 50),
            map(ld * 18 + sp), flash(2)(If((status And 128) <> 0, 41, 40)), CByte(sp), CByte(ld), status,
            Value(d, "tpsraw"), 0, 0}
    End Function

    ' Tooth n at bytes 2n, 2n+1 (low first), in 0.004 ms counts; the tooth after the gap is
    ' longer by the missing teeth.
    Function Teeth() As Byte()
        Dim t(255) As Byte
        Dim d As Dictionary(Of String, Double) = Inputs()
        Dim rpm As Double = If(d.ContainsKey("rpm"), d("rpm"), 0)
        Dim nteeth As Integer = Math.Max(1, CInt(flash(2)(34)))
        Dim missing As Integer = flash(2)(35)
        Dim real As Integer = Math.Max(1, nteeth - missing)
        If rpm <= 0 Then Return t
        For n As Integer = 1 To 126
            Dim counts As Double = 60000 / (rpm * nteeth) / 0.004
            If (n - 1) Mod real = 0 Then counts *= missing + 1
            Dim c As Integer = CInt(Math.Min(65535, counts))
            t(2 * n) = CByte(c And 255)
            t(2 * n + 1) = CByte(c >> 8)
        Next
        Return t
    End Function
End Module
