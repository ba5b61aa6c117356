''' <summary>
''' Shows page2 bytes 42-43 in hundreds and 44 as stored; Burn turns the boxes back into bytes (6550
''' gives 66, 25600 gives -1) and passes them from index 42 to takesettings, raising burn only on
''' True.
''' </summary>
Public Class revlimit

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event burn()
    Public Event closedform()

    Private Sub revlimit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        showsetting(TextBox1, 42, 100)
        showsetting(TextBox2, 43, 100)
        showsetting(TextBox3, 44)
    End Sub

    Private Sub BurnButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BurnButton.Click
        If takesettings(42, settingbyte(TextBox1, 100), settingbyte(TextBox2, 100), settingbyte(TextBox3)) Then RaiseEvent burn()
    End Sub

End Class
