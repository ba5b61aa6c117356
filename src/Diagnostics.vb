''' <summary>
''' ECU data: the ECU's identity, its sync errors and each status bit by name, read on Timer1.
''' </summary>
Public Class Diagnostics

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event closedform()

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim s As String = If(ecuonline, numcyls, "Not connected") & vbCrLf & syncerrors
        For i As Integer = 0 To 7
            s &= vbCrLf & If((ecustatus >> i And 1) = 1, "On", "Off")
        Next
        Label2.Text = s
    End Sub

End Class
