''' <summary>
''' Shows page2 byte 55 in hundreds (byte 45 shows 4500) and byte 56 as stored; Burn passes both
''' bytes from index 55 to takesettings and raises burn only when it returns True.
''' </summary>
Public Class launchcontrol

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event burn()
    Public Event closedform()

    Private Sub launchcontrol_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        showsetting(TextBox1, 55, 100)
        showsetting(TextBox2, 56)
    End Sub

    Private Sub BurnButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BurnButton.Click
        If takesettings(55, settingbyte(TextBox1, 100), settingbyte(TextBox2)) Then RaiseEvent burn()
    End Sub

End Class
