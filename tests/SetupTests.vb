''' <summary>
''' Checks the setup windows that burn values into page 2 of the fixture's flash, along with their
''' side effects: relabelled map and load-site windows, the live TPS value, and a password asked at
''' the next connection. Burned covers the one-box windows; the other tests drive their windows
''' directly. Each test burns back the value it found, so the shared fixture stays as the next test
''' expects.
''' </summary>
<Collection("ecu")>
Public Class SetupTests
    Private ReadOnly ecu As Ecu

    Public Sub New(ByVal e As Ecu)
        ecu = e
    End Sub

    ''' <summary>
    ''' Opens T from its menu, checks that box shows the stand-in's value, burns typed and returns
    ''' the byte at index in the stand-in's flash, running after first; then burns the value back and closes T.
    ''' </summary>
    Private Function Burned(Of T As Form)(ByVal menu As Func(Of Form1, MenuItem), ByVal box As Func(Of T, TextBox), ByVal burn As Func(Of T, Button), ByVal shown As String, ByVal typed As String, ByVal index As Integer, Optional ByVal after As Action = Nothing) As Byte
        Dim w As T = ecu.Open(Of T)(menu)
        Assert.Equal(shown, ecu.OnUi(Function() box(w).Text))
        Dim b As Byte
        ' Order matters: typed is burned and read back first, then shown is burned to restore; the
        ' byte and the after callback are taken only while typed is in effect.
        For Each v As String In {typed, shown}
            ecu.OnUi(Sub()
                         box(w).Text = v
                         burn(w).PerformClick()
                     End Sub)
            Assert.True(ecu.Done())
            If v <> typed Then Continue For
            b = ecu.Flash(2)(index)
            If after IsNot Nothing Then after()
        Next
        ecu.OnUi(Sub() w.Close())
        Return b
    End Function

    <Fact>
    Public Sub StaticTimingBurnsCrankTeeth()
        Assert.Equal(24, Burned(Of cranksensorsetup)(Function(f) f.MenuItem16, Function(w) w.Boxes(0), Function(w) w.BurnButton, "36", "24", 34))
    End Sub

    <Fact>
    Public Sub SpeedSitesBurnInRpmAndRelabelAnOpenMap()
        Dim map As form4 = ecu.Open(Of form4)(Function(f) f.MenuItem11)
        Dim header As String = Nothing
        ' The callback reads the open map's header while 600 is burned, so the relabelling must
        ' follow from the burn alone, with no call to speedsiteschanged.
        Assert.Equal(6, Burned(Of speedsites)(Function(f) f.MenuItem29, Function(w) w.Boxes(0), Function(w) w.BurnButton, "500", "600", 0,
                                              Sub() header = ecu.OnUi(Function() map.Grid.Columns(0).HeaderText)))
        Assert.Equal("600", header)
        ecu.OnUi(Sub() map.Close())
    End Sub

    <Fact>
    Public Sub LoadSitesBurn()
        Assert.Equal(10, Burned(Of loadsites)(Function(f) f.MenuItem31, Function(w) w.Boxes(0), Function(w) w.BurnButton, "7", "10", 18))
    End Sub

    <Fact>
    Public Sub CrankingRpmBurnsInTensOfRpm()
        Assert.Equal(30, Burned(Of crankingrpm)(Function(f) f.MenuItem53, Function(w) w.Boxes(0), Function(w) w.BurnButton, "0", "300", 45))
    End Sub

    <Fact>
    Public Sub BasicSetupBurnsAndAChangedLoadSensorRelabelsLoadSites()
        ' Opened first, so that its label is on screen to be rewritten when the load sensor is
        ' burned.
        Dim sites As loadsites = ecu.Open(Of loadsites)(Function(f) f.MenuItem31)
        Dim w As loadsensor = ecu.Open(Of loadsensor)(Function(f) f.MenuItem32)
        Assert.Equal("4", ecu.OnUi(Function() w.Boxes(0).Text))
        ' Ends on 4, the text checked above, so the burned bytes are left as found.
        For Each v As Integer In {6, 4}
            ecu.OnUi(Sub()
                         w.Boxes(0).Text = v
                         w.ComboBox1.SelectedIndex = If(v = 6, 1, 0)
                         w.BurnButton.PerformClick()
                     End Sub)
            Assert.True(ecu.Done())
            ' Byte 32 takes the combo index and byte 33 the box value: 6 gives {1, 6}, 4 gives {0,
            ' 4}.
            Assert.Equal({CByte(If(v = 6, 1, 0)), CByte(v)}, ecu.Flash(2).Skip(32).Take(2))
            Assert.Equal(If(v = 6, "Load sites in % throttle", "Load sites in kPa"), ecu.OnUi(Function() sites.Label1.Text))
        Next
        ecu.OnUi(Sub()
                     w.Close()
                     sites.Close()
                 End Sub)
    End Sub

    <Fact>
    Public Sub CalibrateTpsTakesTheLiveRawValue()
        Dim w As ctps = ecu.Open(Of ctps)(Function(f) f.MenuItem17)
        Assert.True(ecu.WaitUntil(Function() ecu.OnUi(Function() w.Label1.Text) = "TPS raw: 40"))
        ecu.OnUi(Sub()
                     w.SetOpen.PerformClick()
                     w.WriteButton.PerformClick()
                 End Sub)
        Assert.True(ecu.Done())
        ' After SetOpen and Write, the live raw 40 is expected at page byte 39, which is RAM index
        ' 40.
        Assert.True(ecu.WaitUntil(Function() ecu.Ram()(1 + 39) = 40))
        ecu.OnUi(Sub()
                     w.SetClosed.PerformClick()
                     w.BurnButton.PerformClick()
                 End Sub)
        Assert.True(ecu.Done())
        ' After SetClosed and Burn, bytes 38 and 39 both hold 40.
        Assert.Equal({CByte(40), CByte(40)}, ecu.Flash(2).Skip(38).Take(2))
        ecu.OnUi(Sub()
                     w.Boxes(0).Text = "0"
                     w.Boxes(1).Text = "0"
                     w.BurnButton.PerformClick()
                     w.Close()
                 End Sub)
        Assert.True(ecu.Done())
    End Sub

    ''' <summary>Types digits into the password window serialcomms opens and returns whether the link opens.</summary>
    Private Function Unlocks(ByVal digits As String) As Boolean
        Dim w As passwordenter = Nothing
        ' The password window is looked for among the main window's MDI children; it can take a
        ' while to appear after the restart, hence a wait of 20 rather than 3.
        Assert.True(ecu.WaitUntil(Function() ecu.OnUi(Function() ecu.Form.MdiChildren.OfType(Of passwordenter)().Any()), 20))
        ecu.OnUi(Sub()
                     w = ecu.Form.MdiChildren.OfType(Of passwordenter)().First()
                     w.TextBox1.Text = digits
                     w.OK.PerformClick()
                 End Sub)
        ' False when ecuonline does not become true within the wait, as for a wrong password.
        Return ecu.WaitUntil(Function() ecuonline, 3)
    End Function

    Private Sub SetPassword(ByVal w As passwordsetup, ByVal digits As String)
        ecu.OnUi(Sub()
                     w.TextBox1.Text = digits
                     w.BurnButton.PerformClick()
                 End Sub)
        Assert.True(ecu.Done())
    End Sub

    <Fact>
    Public Sub APasswordIsAskedAtTheNextConnectionAndOnlyTheRightOneOpensTheLink()
        Dim w As passwordsetup = ecu.Open(Of passwordsetup)(Function(f) f.MenuItem2)
        Assert.Equal("000000", ecu.OnUi(Function() w.TextBox1.Text))
        SetPassword(w, "102030")
        ' One digit per byte from byte 58: 102030 becomes 1, 0, 2, 0, 3, 0.
        Assert.Equal(New Byte() {1, 0, 2, 0, 3, 0}, ecu.Flash(2).Skip(58).Take(6))
        ' Stopping and starting the fixture forces a new connection, which is when the password is
        ' asked.
        ecu.StopEcu()
        Assert.True(ecu.WaitUntil(Function() Not ecuonline))
        ecu.StartEcu()
        ' The wrong digits come first, so the password window must appear again for the right
        ' ones.
        Assert.False(Unlocks("112233"))
        Assert.True(Unlocks("102030"))
        SetPassword(w, "000000")
        ecu.OnUi(Sub() w.Close())
    End Sub

    ''' <summary>Clicks Burn with text in box, answers the message, and checks that nothing is burned.</summary>
    Private Sub Refused(ByVal box As TextBox, ByVal burn As Button, ByVal text As String)
        ' Armed before the click, since a modal message raised by the click would hold the OnUi
        ' call until answered.
        ecu.AnswerDialog("OK")
        ecu.OnUi(Sub()
                     box.Text = text
                     burn.PerformClick()
                 End Sub)
        Assert.Equal(200S, CShort(ecu.Field("control")))
    End Sub

    <Fact>
    Public Sub AnInvalidValueIsRefusedAndNoneIsTaken()
        Dim w As cranksensorsetup = ecu.Open(Of cranksensorsetup)(Function(f) f.MenuItem16)
        ' A valid value is typed beside the invalid one; byte 34 must still hold 36, so none of
        ' the window's values is taken.
        ecu.OnUi(Sub() w.Boxes(0).Text = "30")
        Refused(w.Boxes(3), w.BurnButton, "300")
        Assert.Equal(36, page2(34))
        Dim p As passwordsetup = ecu.Open(Of passwordsetup)(Function(f) f.MenuItem2)
        Refused(p.TextBox1, p.BurnButton, "12345a")
        ' Byte 63 holds the last password digit; a non-digit text must leave it at 0.
        Assert.Equal(0, page2(63))
        ecu.OnUi(Sub()
                     w.Close()
                     p.Close()
                 End Sub)
    End Sub

End Class
