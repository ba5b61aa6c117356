<Collection("ecu")>
Public Class LinkTests
    Private ReadOnly ecu As Ecu

    Public Sub New(ByVal e As Ecu)
        ecu = e
    End Sub

    <Fact>
    Public Sub ConnectsWithTheStandInsIdentityAndReadsItsPages()
        Dim status As String = ecu.OnUi(Function() ecu.Form.StatusBarPanel1.Text)
        Assert.StartsWith("Connected to ECU - ", status)
        Assert.EndsWith(" 4 cylinder ignition", status)
        Assert.Equal(ecu.Flash(0), page0)
        Assert.Equal(ecu.Flash(1), page1)
        Assert.Equal(ecu.Flash(2), page2)
    End Sub

    <Fact>
    Public Sub RealTimeValuesAndMapPanelsFollowTheInputs()
        ' status=96 sets bits 32 and 64, and o2=0.9 travels as byte 45, the highest nbtable index
        ' decodeframe uses, which gives the 10.5 expected below.
        ecu.SetInputs("rpm=3500", "load=60", "coolant=-10", "battery=12.5", "o2=0.9", "status=96")
        Assert.True(ecu.WaitUntil(Function() rpm = 3500 AndAlso secondarymaps AndAlso mapmode))
        Assert.Equal(60, loadvalue)
        Assert.Equal(-10, coolant)
        Assert.Equal(12.5, battery)
        Assert.Equal(10.5, afrvalue)
        ecu.SetInputs("rpm=900", "load=50", "status=0")
        Assert.True(ecu.WaitUntil(Function() rpm = 900 AndAlso Not secondarymaps AndAlso Not mapmode))
    End Sub

    <Fact>
    Public Sub ShowsNotConnectedWithNothingOnThePortAndReconnects()
        ecu.StopEcu()
        Assert.True(ecu.WaitUntil(Function() ecu.OnUi(Function() ecu.Form.StatusBarPanel1.Text) = "Not connected to ECU"))
        ecu.StartEcu()
        Assert.True(ecu.WaitUntil(Function() ecuonline, 20))
    End Sub
End Class
