''' <summary>
''' Asks the six password digits when page2 holds a password; OK keeps them in Module1.password
''' for serialcomms to compare, and closes.
''' </summary>
Public Class passwordenter

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event closedform()

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Dim digits As String = TextBox1.Text.PadRight(6)
        For i As Integer = 0 To 5
            password(i) = If(Char.IsDigit(digits(i)), AscW(digits(i)) - 48, -1)
        Next
        Close()
    End Sub

End Class
