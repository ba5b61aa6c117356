''' <summary>
''' Shows page2 byte 53 in tens and byte 54 in hundreds (byte 30 shows 300 and 3000); Burn passes
''' both bytes from index 53 to takesettings and raises burn only when it returns True.
''' </summary>
Public Class seqcut

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event burn()
    Public Event closedform()

    Private Sub seqcut_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        showsetting(TextBox1, 53, 10)
        showsetting(TextBox2, 54, 100)
    End Sub

    Private Sub BurnButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BurnButton.Click
        If takesettings(53, settingbyte(TextBox1, 10), settingbyte(TextBox2, 100)) Then RaiseEvent burn()
    End Sub

End Class
