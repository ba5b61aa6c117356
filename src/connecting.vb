''' <summary>
''' Connection progress: Form1 widens Panel2 toward 280 as pages 0, 1 and 2 come in.
''' </summary>
Public Class connecting

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event closedform()

End Class
