''' <summary>
''' Checks the status text and the names of the child windows the fixture recorded as the main
''' window came up.
''' </summary>
<Collection("ecu")>
Public Class StartTests
    Private ReadOnly ecu As Ecu

    Public Sub New(ByVal e As Ecu)
        ecu = e
    End Sub

    <Fact>
    Public Sub MainWindowComesUpWithItsDefaultWindowsAndNotConnected()
        Assert.Equal("Not connected to ECU", ecu.StartStatus)
        ' Sorted, so the order the windows open in does not matter.
        Assert.Equal({"AllRuntimeData", "outputstext", "running"}, ecu.StartWindows.OrderBy(Function(n) n))
    End Sub
End Class
