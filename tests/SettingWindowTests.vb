''' <summary>
''' Checks the settings windows whose text boxes map to consecutive bytes of page 2. Each test gives
''' a menu item, a selector for the window's boxes, the first byte index, the texts to type and the
''' bytes expected. Writes checks a RAM-only write and then calls Burns, so those tests cover both
''' buttons. Burns ends by burning back the texts the window showed when it opened.
''' </summary>
<Collection("ecu")>
Public Class SettingWindowTests
    Private ReadOnly ecu As Ecu

    Public Sub New(ByVal e As Ecu)
        ecu = e
    End Sub

    ''' <summary>Types the values into the window's boxes and clicks the button.</summary>
    Private Sub Enter(Of T As Form)(ByVal w As T, ByVal boxes As Func(Of T, TextBox()), ByVal typed As String(), ByVal button As String)
        ecu.OnUi(Sub()
                     For i As Integer = 0 To typed.Length - 1
                         boxes(w)(i).Text = typed(i)
                     Next
                     ' Only the window's direct child buttons are searched, by exact caption;
                     ' First throws when none matches.
                     w.Controls.OfType(Of Button)().First(Function(c) c.Text = button).PerformClick()
                 End Sub)
        Assert.True(ecu.Done())
    End Sub

    Private Function Shown(Of T As Form)(ByVal w As T, ByVal boxes As Func(Of T, TextBox())) As String()
        Return ecu.OnUi(Function() boxes(w).Select(Function(b) b.Text).ToArray())
    End Function

    ''' <summary>
    ''' Burns the typed values through the window its menu opens: their bytes are then in the
    ''' stand-in's flash from page2 index first on and the window opened again shows them. The
    ''' values shown at first are burned back.
    ''' </summary>
    Private Sub Burns(Of T As Form)(ByVal item As Func(Of Form1, MenuItem), ByVal boxes As Func(Of T, TextBox()), ByVal first As Integer, ByVal typed As String(), ByVal bytes As Byte())
        Dim w As T = ecu.Open(Of T)(item)
        Dim was As String() = Shown(w, boxes)
        Enter(w, boxes, typed, "Burn")
        ' For the rev limiter, first is 42, and 6500, 7000 and 10 are expected as 65, 70 and 10 in
        ' bytes 42 to 44.
        Assert.Equal(bytes, ecu.Flash(2).Skip(first).Take(bytes.Length))
        Assert.False(calchanged)
        ecu.OnUi(Sub() w.Close())
        ' A new instance must show the typed text again, not only the instance that was edited.
        w = ecu.Open(Of T)(item)
        Assert.Equal(typed, Shown(w, boxes))
        Enter(w, boxes, was, "Burn")
        ecu.OnUi(Sub() w.Close())
    End Sub

    ''' <summary>Write sends the values to the stand-in's RAM only and marks the calibration changed.</summary>
    Private Sub Writes(Of T As Form)(ByVal item As Func(Of Form1, MenuItem), ByVal boxes As Func(Of T, TextBox()), ByVal first As Integer, ByVal typed As String(), ByVal bytes As Byte())
        Dim w As T = ecu.Open(Of T)(item)
        ' Taken before the write, so the later comparison proves the write left flash untouched.
        Dim flash As Byte() = ecu.Flash(2)
        Enter(w, boxes, typed, "Write")
        Assert.True(calchanged)
        ' RAM is offset by one from the page: dwell texts 3.5 and 4.2 are expected as 35 and 42 at
        ' RAM indexes 41 and 42.
        Assert.True(ecu.WaitUntil(Function() ecu.Ram().Skip(1 + first).Take(bytes.Length).SequenceEqual(bytes)))
        Assert.Equal(flash, ecu.Flash(2))
        ecu.OnUi(Sub() w.Close())
        Burns(item, boxes, first, typed, bytes)
    End Sub

    <Fact>
    Public Sub RevLimitersBurnRpmAndRetard()
        Burns(Of revlimit)(Function(f) f.MenuItem39, Function(w) {w.TextBox1, w.TextBox2, w.TextBox3}, 42, {"6500", "7000", "10"}, {65, 70, 10})
    End Sub

    <Fact>
    Public Sub DwellWritesAndBurnsMilliseconds()
        Writes(Of dwelltime)(Function(f) f.MenuItem40, Function(w) {w.TextBox1, w.TextBox2}, 40, {"3.5", "4.2"}, {35, 42})
    End Sub

    <Fact>
    Public Sub TransientAdvanceWritesAndBurns()
        Writes(Of transientadvance)(Function(f) f.MenuItem5, Function(w) {w.TextBox1, w.TextBox2, w.TextBox3}, 47, {"12", "5", "8"}, {12, 5, 8})
    End Sub

    <Fact>
    Public Sub Output1BurnsCoolantTemperatures()
        ' 95 and -10 are expected as 135 and 30, an offset of 40.
        Burns(Of fan)(Function(f) f.MenuItem48, Function(w) {w.TextBox1, w.TextBox2}, 50, {"95", "-10"}, {135, 30})
    End Sub

    <Fact>
    Public Sub Output2BurnsShiftRpm()
        Burns(Of shiftlight)(Function(f) f.MenuItem49, Function(w) {w.TextBox1}, 52, {"6800"}, {68})
    End Sub

    <Fact>
    Public Sub GearCutBurnsTimeAndRpm()
        ' 80 is expected as 8 and 3000 as 30.
        Burns(Of seqcut)(Function(f) f.MenuItem6, Function(w) {w.TextBox1, w.TextBox2}, 53, {"80", "3000"}, {8, 30})
    End Sub

    <Fact>
    Public Sub LaunchControlBurnsRpmAndRetard()
        Burns(Of launchcontrol)(Function(f) f.MenuItem7, Function(w) {w.TextBox1, w.TextBox2}, 55, {"4000", "15"}, {40, 15})
    End Sub
End Class
