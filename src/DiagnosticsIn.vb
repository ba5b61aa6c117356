''' <summary>
''' Min / max inputs: the lowest and highest of each of the inputs since opened or reset.
''' </summary>
Public Class DiagnosticsIn

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event closedform()

    Private lo(), hi() As Double
    Private Sub DiagnosticsIn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = vbCrLf & channellines(0)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        showminmax(0, lo, hi, Label2, Label3)
    End Sub

    Private Sub Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reset.Click
        lo = Nothing
        hi = Nothing
    End Sub

End Class
