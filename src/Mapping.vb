''' <summary>
''' Mapping essentials: where the engine runs on the map, read on Timer1. The sites are page2's
''' values at the speed and load site indexes, which follow in brackets.
''' </summary>
Public Class Mapping

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event closedform()

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim u As String = If(page2(32) = 1, " %", " kPa")
        Label2.Text = rpm & vbCrLf & loadvalue & u & vbCrLf & page2(speedsite) * 100 & " rpm (" & speedsite & ")" & vbCrLf &
            page2(18 + loadsite) & u & " (" & loadsite & ")" & vbCrLf & advance & "°" & vbCrLf & afrvalue.ToString("0.0") & vbCrLf &
            If(secondarymaps, "Secondary maps", "Primary maps")
    End Sub

End Class
