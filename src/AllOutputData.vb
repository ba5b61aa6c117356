''' <summary>
''' Output graphics: the outputs as bars, read on Timer1.
''' </summary>
Public Class AllOutputData

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event closedform()

    Private bars() As Control
    Private Sub AllOutputData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bars = makebars(Me)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        showbars(bars, 8)
    End Sub

End Class
