''' <summary>
''' Shows page2 bytes 50 and 51 less 40 (byte 130 shows 90); Burn passes both bytes back from index
''' 50 to takesettings and raises burn only when it returns True.
''' </summary>
Public Class fan

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event burn()
    Public Event closedform()

    Private Sub fan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        showsetting(TextBox1, 50, 1, 40)
        showsetting(TextBox2, 51, 1, 40)
    End Sub

    Private Sub BurnButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BurnButton.Click
        If takesettings(50, settingbyte(TextBox1, 1, 40), settingbyte(TextBox2, 1, 40)) Then RaiseEvent burn()
    End Sub

End Class
