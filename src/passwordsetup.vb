''' <summary>
''' Password control: the six digits in page2 58-63 (all 0 = none). Burn stores them and raises burn.
''' </summary>
Public Class passwordsetup

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        For i As Integer = 58 To 63
            TextBox1.Text &= page2(i)
        Next
    End Sub

    Public Event burn()
    Public Event closedform()

    Private Sub BurnButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BurnButton.Click
        If Not TextBox1.Text Like "######" Then
            MessageBox.Show("The password is six digits 0-9.", "Not stored")
            Return
        End If
        For i As Integer = 0 To 5
            page2(58 + i) = AscW(TextBox1.Text(i)) - 48
        Next
        RaiseEvent burn()
    End Sub

End Class
