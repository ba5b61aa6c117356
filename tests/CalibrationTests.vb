Imports System.IO

<Collection("ecu")>
Public Class CalibrationTests
    Private ReadOnly ecu As Ecu

    Public Sub New(ByVal e As Ecu)
        ecu = e
    End Sub

    <Fact>
    Public Sub SavedCalibrationOpensIntoTheEcusFlash()
        Dim file As String = Path.Combine(ecu.Dir, "cal.can")
        ecu.AnswerDialog("Save", file)
        ecu.OnUi(Sub() ecu.Form.MenuItem26.PerformClick())
        Dim lines As String() = IO.File.ReadAllLines(file)
        Assert.Equal(43, lines.Length)
        lines(1) = "33 " & lines(1).Substring(lines(1).IndexOf(" "c) + 1)
        IO.File.WriteAllLines(file, lines)
        ecu.AnswerDialog("Open", file)
        ecu.AnswerDialog("OK")
        ecu.OnUi(Sub() ecu.Form.MenuItem27.PerformClick())
        Assert.True(ecu.Done())
        Assert.Equal(33, ecu.Flash(0)(0))
    End Sub
End Class
