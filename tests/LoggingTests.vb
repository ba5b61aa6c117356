Imports System.IO
Imports System.Threading

<Collection("ecu")>
Public Class LoggingTests
    Implements IDisposable
    Private ReadOnly ecu As Ecu
    Private ReadOnly cfg As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "logsettings.cfg")
    ''' <summary>
    ''' xUnit builds one instance per test, so these fields capture the settings file, the flags and
    ''' the rate before each test, and Dispose writes them back.
    ''' </summary>
    Private ReadOnly saved As String = File.ReadAllText(cfg)
    Private ReadOnly flags() As Integer = CType(logsettings.Clone(), Integer())
    Private ReadOnly rate As Integer = lograte
    Private ReadOnly inputs() As String = {"rpm=900", "load=50", "throttle=20", "coolant=80", "air=25", "battery=13.8", "o2=0.5", "tpsraw=40", "status=0"}

    Public Sub New(ByVal e As Ecu)
        ecu = e
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.WriteAllText(cfg, saved)
        logsettings = flags
        lograte = rate
        ecu.SetInputs(inputs)
    End Sub

    ''' <summary>Options: RPM, Load and Coolant at rate n; a log started, rpm and coolant changed, stopped.</summary>
    Private Function LogWith(ByVal n As Integer, ByVal name As String) As String()
        Dim o = ecu.Open(Of loggingoptions)(Function(f) f.MenuItem60)
        ecu.OnUi(Sub()
                     For i = 0 To 23
                         ' Boxes 0, 1 and 3 are checked and the other 21 are cleared, which gives
                         ' the RPM, Load and Coolant columns.
                         o.Boxes(i).Checked = i = 0 Or i = 1 Or i = 3
                     Next
                     o.Rate.Value = n
                     o.Save.PerformClick()
                 End Sub)
        ' Queued before the click because starting a log opens a Save dialog inside the click,
        ' which blocks until it closes.
        ecu.AnswerDialog("Save", Path.Combine(ecu.Dir, name))
        ecu.OnUi(Sub() ecu.Form.MenuItem20.PerformClick())
        Thread.Sleep(1000)
        ecu.SetInputs(inputs.Select(Function(s) s.Replace("=900", "=2500").Replace("=80", "=95")).ToArray())
        Thread.Sleep(1000)
        ecu.OnUi(Sub() ecu.Form.MenuItem51.PerformClick())
        ' The file is read only after logging has stopped, so every row is in it.
        Assert.True(ecu.WaitUntil(Function() Not loggingstatus))
        Return File.ReadAllLines(Path.Combine(ecu.Dir, name))
    End Function

    <Fact>
    Public Sub LogHoldsTheChosenChannelsAtTheChosenRate()
        Dim log = LogWith(1, "rate.log")
        ' The log starts with one line and then the 24 channel flags, and its rows begin at index
        ' 25.
        Assert.Equal({"1", "1", "0", "1"}.Concat(Enumerable.Repeat("0", 20)), log.Skip(1).Take(24))
        Dim rows = log.Skip(25).Select(Function(l) l.Split(" "c)).ToArray()
        ' Each row is the time and three values with a trailing space, so splitting on spaces
        ' gives five fields.
        Assert.All(rows, Sub(r) Assert.Equal(5, r.Length))
        Assert.Contains(rows, Function(r) r(1) = "900" And r(3) = "80")
        Assert.Contains(rows, Function(r) r(1) = "2500" And r(3) = "95")
        ' A line every second frame, and each frame waits 50 ms.
        For i = 1 To rows.Length - 1
            Assert.InRange(CDbl(rows(i)(0)) - CDbl(rows(i - 1)(0)), 0.09, 1)
        Next
    End Sub

    <Fact>
    Public Sub OptionsAreSavedInTheFileTheStartReads()
        Dim o = ecu.Open(Of loggingoptions)(Function(f) f.MenuItem60)
        ecu.OnUi(Sub()
                     o.Boxes(5).Checked = False
                     o.Rate.Value = 2
                     o.Save.PerformClick()
                 End Sub)
        Dim lines = File.ReadAllLines(cfg)
        ' The settings file has one line, then the rate, then the 24 flags, so only flag 5 should
        ' differ from the saved ones.
        Assert.Equal(26, lines.Length)
        Assert.Equal("2", lines(1))
        Assert.Equal(flags.Select(Function(f, i) If(i = 5, "0", f.ToString())), lines.Skip(2))
        Assert.Equal(0, logsettings(5))
        Assert.Equal(2, lograte)
    End Sub

    <Fact>
    Public Sub LogsAfterTheRateIsLowered()
        ' A counter of 5 that is left above the rate of 0, which LogWith then sets, must still let
        ' rows be written.
        ecu.Field("logratectr") = 5
        Assert.NotEmpty(LogWith(0, "lowered.log").Skip(25))
    End Sub

    <Fact>
    Public Sub ViewerShowsTheLogsColumnsUnderTheirNamesAndRefusesOtherFiles()
        ' As long as ten minutes at rate 0: the list is drawn once.
        Dim log = LogWith(0, "view.log")
        log = log.Concat(Enumerable.Repeat(log.Last(), 12000)).ToArray()
        File.WriteAllLines(Path.Combine(ecu.Dir, "view.log"), log)
        Dim v = ecu.Open(Of logging)(Function(f) f.MenuItem52)
        ecu.AnswerDialog("Open", Path.Combine(ecu.Dir, "view.log"))
        Dim took As Stopwatch = Stopwatch.StartNew()
        ' Open reads and lists the file inside the click, so the stopwatch covers all the rows.
        ecu.OnUi(Sub() v.Open.PerformClick())
        Assert.InRange(took.Elapsed.TotalSeconds, 0, 20)
        ' The headings are Time followed by the three channels whose flags are 1.
        Assert.Equal({"Time", "RPM", "Load", "Coolant"}, ecu.OnUi(Function() v.ListView1.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text).ToArray()))
        Assert.Equal(log.Skip(25).Select(Function(l) l.TrimEnd()), ecu.OnUi(Function() v.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) String.Join(" ", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToArray()))
        ecu.AnswerDialog("Open", cfg)
        ecu.AnswerDialog("OK")
        ecu.OnUi(Sub() v.Open.PerformClick())
        ' The settings file is refused after its message is answered with OK, and the list keeps
        ' the rows of the log shown before.
        Assert.Equal(log.Length - 25, ecu.OnUi(Function() v.ListView1.Items.Count))
        ecu.OnUi(Sub() v.Close())
    End Sub

    <Fact>
    Public Sub ViewerButtonStartsAndStopsLoggingAsTheMenuDoes()
        Dim v = ecu.Open(Of logging)(Function(f) f.MenuItem52)
        ecu.AnswerDialog("Cancel")
        ecu.OnUi(Sub() v.Button6.PerformClick())
        ' Cancelling the Save dialog leaves logging off, so the menu item stays enabled.
        Assert.True(ecu.OnUi(Function() ecu.Form.MenuItem20.Enabled))
        ecu.AnswerDialog("Save", Path.Combine(ecu.Dir, "button.log"))
        ecu.OnUi(Sub() v.Button6.PerformClick())
        Assert.True(loggingstatus)
        ' While logging, the start item is disabled and the button offers to stop.
        Assert.Equal({"False", "Stop logging"}, ecu.OnUi(Function() {ecu.Form.MenuItem20.Enabled.ToString(), v.Button6.Text}))
        ecu.OnUi(Sub() v.Button6.PerformClick())
        Assert.True(ecu.WaitUntil(Function() Not loggingstatus))
        Assert.Equal({"True", "Start logging"}, ecu.OnUi(Function() {ecu.Form.MenuItem20.Enabled.ToString(), v.Button6.Text}))
        ecu.OnUi(Sub() v.Close())
    End Sub

    <Fact>
    Public Sub CsvHasTheLogsRowsUnderTheChannelNames()
        Dim log = LogWith(0, "csv.log")
        Dim x = ecu.Open(Of excel)(Function(f) f.MenuItem82)
        ecu.AnswerDialog("Open", Path.Combine(ecu.Dir, "csv.log"))
        ecu.OnUi(Sub() x.Export.PerformClick())
        ' Export writes csv.csv beside csv.log in the test folder.
        Dim csv = File.ReadAllLines(Path.Combine(ecu.Dir, "csv.csv"))
        Assert.Equal("Time,RPM,Load,Coolant", csv(0))
        ' Each row matches the log row with its trailing space trimmed and the spaces turned into
        ' commas.
        Assert.Equal(log.Skip(25).Select(Function(l) l.TrimEnd().Replace(" ", ",")), csv.Skip(1))
        ecu.OnUi(Sub() x.Close())
    End Sub

    <Fact>
    Public Sub ViewManualShowsItsMessageWhereNoViewerOpensIt()
        ecu.AnswerDialog("OK")
        ' The test passes only if the click returns, which happens once the queued OK has closed
        ' the message.
        ecu.OnUi(Sub() ecu.Form.MenuItem65.PerformClick())
    End Sub
End Class
