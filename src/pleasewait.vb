''' <summary>
''' Multi-page burn progress: the bar follows Module1.waitstatus (0 to 200).
''' </summary>
Public Class pleasewait

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Panel2.Width = Math.Max(1, Math.Min(waitstatus, 200))
    End Sub

End Class
