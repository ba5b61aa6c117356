Imports System.IO

<Collection("ecu")>
Public Class CalibrationTests
    Private ReadOnly ecu As Ecu

    Public Sub New(ByVal e As Ecu)
        ecu = e
    End Sub

    <Fact>
    Public Sub SavedCalibrationOpensIntoTheEcusFlashAndClosesTheSettingWindows()
        Dim file As String = Path.Combine(ecu.Dir, "cal.can")
        ' AnswerDialog is queued before the click because PerformClick runs inside Invoke and
        ' blocks until the Save dialog closes.
        ecu.AnswerDialog("Save", file)
        ecu.OnUi(Sub() ecu.Form.MenuItem26.PerformClick())
        Dim lines As String() = IO.File.ReadAllLines(file)
        Assert.Equal(43, lines.Length)
        Dim old As Byte = page1(0)
        ' The first field of lines(15) becomes page1 byte 0 once the file is opened, as the check
        ' on flash page 1 confirms.
        lines(15) = "33 " & lines(15).Substring(lines(15).IndexOf(" "c) + 1)
        IO.File.WriteAllLines(file, lines)
        ecu.Open(Of form4)(Function(f) f.MenuItem11)
        ecu.AnswerDialog("Open", file)
        ecu.AnswerDialog("OK")
        ecu.OnUi(Sub() ecu.Form.MenuItem27.PerformClick())
        ' Done returns once control is back at 200, so serialcomms has acted before flash.bin is
        ' read.
        Assert.True(ecu.Done())
        Assert.True(ecu.WaitUntil(Function() ecu.OnUi(Function() ecu.Form.MdiChildren.Length) = 3))
        Assert.Equal(33, ecu.Flash(1)(0))
        Assert.Equal(ecu.Flash(0), page0)
        Assert.Equal(ecu.Flash(2), page2)
        page1(0) = old
        ecu.Field("control") = CShort(13)
        Assert.True(ecu.Done())
    End Sub

    <Fact>
    Public Sub AFileThatIsNotACalibrationIsRefused()
        Dim file As String = Path.Combine(ecu.Dir, "inputs.txt")
        ecu.AnswerDialog("Open", file)
        ecu.AnswerDialog("OK")
        ecu.AnswerDialog("OK")
        ecu.OnUi(Sub() ecu.Form.MenuItem27.PerformClick())
        Assert.Contains("not compatible", ecu.Text)
    End Sub

    <Fact>
    Public Sub WriteReachesTheRamAndBurnTheFlash()
        Dim old As Byte = page2(44)
        page2(44) = 9
        ecu.Field("control") = CShort(22)
        Assert.True(ecu.Done())
        ' ram.bin starts with the RAM page's number, so page byte 44 sits at index 45; the flash
        ' keeps the old byte until request 23 burns it.
        Assert.True(ecu.WaitUntil(Function() ecu.Ram()(0) = 2 AndAlso ecu.Ram()(45) = 9))
        Assert.Equal(old, ecu.Flash(2)(44))
        Assert.True(calchanged)
        ecu.Field("control") = CShort(23)
        Assert.True(ecu.Done())
        Assert.Equal(9, ecu.Flash(2)(44))
        Assert.False(calchanged)
        page2(44) = old
        ecu.Field("control") = CShort(23)
        Assert.True(ecu.Done())
    End Sub

    <Fact>
    Public Sub CopyMapsBurnsThePrimaryMapIntoTheSecondary()
        Dim old As Byte() = CType(page1.Clone(), Byte())
        page0(5) = 17
        ecu.OnUi(Sub() ecu.Form.MenuItem8.PerformClick())
        Assert.True(ecu.Done())
        Assert.Equal(page0, ecu.Flash(1))
        Assert.Equal(0, copymapsburn)
        old.CopyTo(page1, 0)
        ecu.Field("control") = CShort(13)
        Assert.True(ecu.Done())
    End Sub

    <Fact>
    Public Sub CrankCheckListsToothTimesFollowingTheRpm()
        Dim s As sync = ecu.Open(Of sync)(Function(f) f.MenuItem4)
        ecu.OnUi(Sub() s.Fetch.PerformClick())
        Dim lines As String() = ecu.OnUi(Function() s.TextBox1.Lines)
        Assert.Equal(275, ecu.OnUi(Function() s.GroupBox1.Controls.OfType(Of Panel)().Max(Function(p) p.Height)))
        ' With no teeth timed every bar falls to zero. The pause lets Mono's window system settle the
        ' first bars, as it does between a person's clicks.
        Threading.Thread.Sleep(1000)
        ecu.SetInputs("rpm=0")
        ecu.OnUi(Sub() s.Fetch.PerformClick())
        Assert.Equal(0, ecu.OnUi(Function() s.GroupBox1.Controls.OfType(Of Panel)().Max(Function(p) p.Height)))
        ecu.SetInputs("rpm=900", "load=50", "status=0")
        ecu.OnUi(Sub() s.Close())
        Assert.Equal(126, lines.Length)
        Assert.EndsWith(" 0003.704 ms", lines(0))
        Assert.EndsWith(" 0001.852 ms", lines(1))
        Assert.EndsWith(" 0003.704 ms", lines(35))
    End Sub
End Class
