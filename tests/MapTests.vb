''' <summary>
''' Drives the map grid windows as a user would and checks the result in the fixture's RAM and
''' flash. Controls are touched only through OnUi, and results that come later are polled with
''' WaitUntil or Done. EditReachesRamAndFlashAfterBurn serves both map windows, which differ only in
''' form type and page number. The Collection attribute makes these classes share one Ecu and run
''' one at a time, so each test puts back what it changed and closes its window.
''' </summary>
<Collection("ecu")>
Public Class MapTests
    Private ReadOnly ecu As Ecu

    Public Sub New(ByVal e As Ecu)
        ecu = e
    End Sub

    ''' <summary>Types text into the grid's cell (column 3, row 2: byte 39) and leaves it, as a user does.</summary>
    Private Sub Edit(ByVal grid As DataGridView, ByVal text As String)
        ecu.OnUi(Sub()
                     grid.CurrentCell = grid(3, 2)
                     grid.BeginEdit(True)
                     grid.EditingControl.Text = text
                     ' Moving the current cell away ends the edit and commits the text; without it
                     ' the grid would keep the value in its editing control.
                     grid.CurrentCell = grid(0, 0)
                 End Sub)
        Assert.True(ecu.Done())
    End Sub

    Private Sub EditReachesRamAndFlashAfterBurn(ByVal f As Form, ByVal grid As DataGridView, ByVal burn As Button, ByVal page As Integer)
        Dim old As String = ecu.OnUi(Function() grid(3, 2).Value.ToString())
        Edit(grid, "42")
        ' The first RAM byte is the page number and the data follows one place later, so byte 39
        ' is expected at RAM index 40.
        Assert.True(ecu.WaitUntil(Function() ecu.Ram()(0) = page AndAlso ecu.Ram()(40) = 42))
        ' The edit alone sets calchanged; the burn below clears it.
        Assert.True(calchanged)
        ecu.OnUi(Sub() burn.PerformClick())
        Assert.True(ecu.Done())
        Assert.Equal(42, ecu.Flash(page)(39))
        Assert.False(calchanged)
        Edit(grid, old)
        ecu.OnUi(Sub() burn.PerformClick())
        Assert.True(ecu.Done())
        ecu.OnUi(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub PrimaryMapEditReachesTheEcu()
        Dim f As form4 = ecu.Open(Of form4)(Function(m) m.MenuItem11)
        EditReachesRamAndFlashAfterBurn(f, f.Grid, f.BurnButton, 0)
    End Sub

    <Fact>
    Public Sub SecondaryMapEditReachesTheEcu()
        Dim f As spark2form = ecu.Open(Of spark2form)(Function(m) m.MenuItem12)
        EditReachesRamAndFlashAfterBurn(f, f.Grid, f.BurnButton, 1)
    End Sub

    <Fact>
    Public Sub ValueThatIsNotAByteIsNotTaken()
        Dim f As form4 = ecu.Open(Of form4)(Function(m) m.MenuItem11)
        Dim old As Byte = page0(39)
        ' These are above the byte range, not a number, and below zero; each must leave both the
        ' page byte and the cell text as they were.
        For Each text As String In {"300", "abc", "-1"}
            Edit(f.Grid, text)
            Assert.Equal(old, page0(39))
            Assert.Equal(old.ToString(), ecu.OnUi(Function() f.Grid(3, 2).Value.ToString()))
        Next
        ecu.OnUi(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub AxisLabelsFollowTheSpeedSites()
        Dim f As form4 = ecu.Open(Of form4)(Function(m) m.MenuItem11)
        Dim changed As Reflection.MethodInfo = GetType(Form1).GetMethod("speedsiteschanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim old As Byte = page2(0)
        ' A 6 in the first speed site is expected as the header 600, a factor of 100.
        page2(0) = 6
        Dim painted As Boolean = False
        AddHandler f.Grid.Paint, Sub() painted = True
        ' The window may have drawn itself before the handler was added: draw it once more and let it settle.
        ecu.OnUi(Sub() f.Grid.Invalidate())
        Assert.True(ecu.WaitUntil(Function() painted))
        ' The pause lets paints already queued run out, so the flag cleared next is set only by
        ' the repaint that speedsiteschanged causes.
        Threading.Thread.Sleep(500)
        painted = False
        ecu.OnUi(Sub() changed.Invoke(ecu.Form, Nothing))
        Assert.Equal("600", ecu.OnUi(Function() f.Grid.Columns(0).HeaderText))
        ' The open map is drawn again at once, with the new labels.
        Assert.True(ecu.WaitUntil(Function() painted, 3))
        page2(0) = old
        ecu.OnUi(Sub() changed.Invoke(ecu.Form, Nothing))
        ecu.OnUi(Sub() f.Close())
    End Sub
End Class
