<Collection("ecu")>
Public Class LiveDataTests
    Implements IDisposable
    Private ReadOnly ecu As Ecu
    Private ReadOnly inputs() As String = {"rpm=900", "load=50", "throttle=20", "coolant=80", "air=25", "battery=13.8", "o2=0.5", "tpsraw=40", "status=0"}
    Private ReadOnly opened As New List(Of Form)

    Public Sub New(ByVal e As Ecu)
        ecu = e
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ecu.SetInputs(inputs)
        ecu.OnUi(Sub() opened.ForEach(Sub(f) f.Close()))
        ecu.WaitUntil(Function() rpm = 900 And Not secondarymaps)
    End Sub

    Private Function Open(Of T As Form)(ByVal item As Func(Of Form1, MenuItem)) As T
        Dim f = ecu.Open(Of T)(item)
        opened.Add(f)
        Return f
    End Function

    Private Function Lines(ByVal c As Control) As String()
        Return ecu.OnUi(Function() c.Text).Split({vbCrLf}, StringSplitOptions.None)
    End Function

    Private Function Shows(ByVal c As Control, ByVal line As Integer, ByVal text As String) As Boolean
        Return ecu.WaitUntil(Function() Lines(c).ElementAtOrDefault(line) = text, 5)
    End Function

    <Fact>
    Public Sub WindowsShowTheEcuValuesAsTheyChange()
        ' AllRuntimeData and outputstext go through ecu.Open rather than the local Open, so
        ' Dispose does not close them.
        Dim text = ecu.Open(Of AllRuntimeData)(Function(f) f.MenuItem30)
        Dim outs = ecu.Open(Of outputstext)(Function(f) f.MenuItem68)
        Dim bars = Open(Of InputsText)(Function(f) f.MenuItem67)
        Dim outbars = Open(Of AllOutputData)(Function(f) f.MenuItem61)
        Dim map = Open(Of Mapping)(Function(f) f.MenuItem77)
        Dim data = Open(Of Diagnostics)(Function(f) f.MenuItem24)
        Assert.True(Shows(text.Label2, 0, "900"))
        ' Status 36: rev limiter and secondary maps.
        ecu.SetInputs("rpm=3500", "load=50", "status=36")
        Assert.True(Shows(text.Label2, 0, "3500"))
        Assert.True(Shows(bars.Controls(0), 0, "RPM: 3500"))
        Assert.Equal(35, ecu.OnUi(Function() CType(bars.Controls(8), ProgressBar).Value))
        Assert.True(Shows(outs.Label2, 4, "On"))
        Assert.True(Shows(outbars.Controls(4), 0, "Rev limiter: On"))
        Assert.Equal(100, ecu.OnUi(Function() CType(outbars.Controls(12), ProgressBar).Value))
        Assert.True(Shows(map.Label2, 6, "Secondary maps"))
        ' A site is the highest one at or below the value. The default speed sites run 500 to 9000
        ' rpm in steps of 500, so 3500 rpm gives index 6. The load sites run 7, 14 and so on, so
        ' 50 kPa falls on 49 at index 6.
        Assert.Equal({"3500", "50 kPa", "3500 rpm (6)", "49 kPa (6)"}, Lines(map.Label2).Take(4))
        Assert.True(Shows(data.Label2, 4, "On"))
        Assert.Equal({"4 cylinder ignition", "0", "Off", "Off", "On", "Off", "Off", "On", "Off", "Off"}, Lines(data.Label2))
    End Sub

    <Fact>
    Public Sub MinMaxKeepsTheExtremesUntilReset()
        Dim mm = Open(Of DiagnosticsIn)(Function(f) f.MenuItem64)
        Assert.True(Shows(mm.Label3, 1, "900"))
        ' Among the defaults only rpm=900 contains =900, so only the rpm changes.
        ecu.SetInputs(inputs.Select(Function(s) s.Replace("=900", "=3500")).ToArray())
        Assert.True(Shows(mm.Label3, 1, "3500"))
        ' Label2 keeps 900 while Label3 follows to 3500, so Label2 holds the lowest value until
        ' Reset restarts it from the current 3500.
        Assert.Equal("900", Lines(mm.Label2)(1))
        ecu.OnUi(Sub() mm.Reset.PerformClick())
        Assert.True(Shows(mm.Label2, 1, "3500"))
        ' Reset while the ECU is away: the reconnect counts as online only with a new frame.
        ecu.StopEcu()
        ecu.OnUi(Sub() mm.Reset.PerformClick())
        ecu.SetInputs(inputs.Select(Function(s) s.Replace("=900", "=5000")).ToArray())
        ecu.StartEcu()
        Assert.True(Threading.SpinWait.SpinUntil(Function() ecuonline, 30000))
        Assert.Equal(5000, rpm)
        Assert.True(Shows(mm.Label2, 1, "5000"))
    End Sub

    <Fact>
    Public Sub EcuDataSaysNotConnectedWhileTheEcuIsOffline()
        Dim data = Open(Of Diagnostics)(Function(f) f.MenuItem24)
        ecu.StopEcu()
        Try
            Assert.True(Shows(data.Label2, 0, "Not connected"))
        Finally
            ecu.StartEcu()
            ecu.WaitUntil(Function() ecuonline, 30)
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsNameAndVersionAndOkClosesIt()
        Dim about = ecu.Open(Of About)(Function(f) f.MenuItem54)
        Assert.Equal("Ignition Tuner" & vbCrLf & "Version 1.0.0.0", ecu.OnUi(Function() about.Label1.Text))
        ecu.OnUi(Sub() about.OK.PerformClick())
        Assert.True(ecu.WaitUntil(Function() ecu.OnUi(Function() Not ecu.Form.MdiChildren.OfType(Of About).Any())))
    End Sub
End Class
