''' <summary>
''' Dashboard: an rpm gauge and a load gauge whose face is Module1.loadface (MAP) or throttleface
''' (throttle, page2 32 = 1), redrawn on Timer1.
''' </summary>
Public Class running

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event closedform()

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Invalidate()
    End Sub

    Private Sub running_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        gauge(e.Graphics, 10, rpm, 10000, rpm & " rpm", Brushes.White)
        gauge(e.Graphics, 180, loadvalue, 100, "Load " & loadvalue, If(page2(32) = 1, throttleface, loadface))
    End Sub

    ''' <summary>
    ''' A 150 px dial at x with eleven marks over 270 degrees, from 0 to full, and a needle at v.
    ''' </summary>
    Private Sub gauge(ByVal g As Graphics, ByVal x As Integer, ByVal v As Double, ByVal full As Double, ByVal text As String, ByVal face As Brush)
        g.FillEllipse(face, x, 10, 150, 150)
        g.DrawEllipse(Pens.Black, x, 10, 150, 150)
        Dim a As Double
        For i As Integer = 0 To 10
            a = (135 + 27 * i) * Math.PI / 180
            g.DrawLine(Pens.Black, CSng(x + 75 + 62 * Math.Cos(a)), CSng(85 + 62 * Math.Sin(a)), CSng(x + 75 + 72 * Math.Cos(a)), CSng(85 + 72 * Math.Sin(a)))
        Next
        a = (135 + 270 * Math.Min(v, full) / full) * Math.PI / 180
        g.DrawLine(New Pen(Color.Red, 3), x + 75, 85, CSng(x + 75 + 72 * Math.Cos(a)), CSng(85 + 72 * Math.Sin(a)))
        g.DrawString(text, Font, Brushes.Black, x + 75 - g.MeasureString(text, Font).Width / 2, 130)
    End Sub

End Class
