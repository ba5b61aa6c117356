''' <summary>
''' Input graphics: the inputs as bars, read on Timer1.
''' </summary>
Public Class InputsText

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event closedform()

    Private bars() As Control
    Private Sub InputsText_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bars = makebars(Me)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        showbars(bars, 0)
    End Sub

End Class
