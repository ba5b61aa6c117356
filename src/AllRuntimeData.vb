''' <summary>
''' Input data: the inputs as text, read on Timer1.
''' </summary>
Public Class AllRuntimeData

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event closedform()

    Private Sub AllRuntimeData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = channellines(0)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Label2.Text = channellines(0, channels())
    End Sub

End Class
