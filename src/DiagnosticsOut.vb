''' <summary>
''' Min / max outputs: the lowest and highest of each of the outputs since opened or reset.
''' </summary>
Public Class DiagnosticsOut

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event closedform()

    Private lo(), hi() As Double
    Private Sub DiagnosticsOut_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = vbCrLf & channellines(8)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        showminmax(8, lo, hi, Label2, Label3)
    End Sub

    Private Sub Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reset.Click
        lo = Nothing
        hi = Nothing
    End Sub

End Class
