''' <summary>
''' Edits page2 byte 52 in units of 100 through one box, and stores it and raises burn only when the
''' box holds a valid number.
''' </summary>
Public Class shiftlight

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event burn()
    Public Event closedform()

    Private Sub shiftlight_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        showsetting(TextBox1, 52, 100)
    End Sub

    Private Sub BurnButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BurnButton.Click
        If takesettings(52, settingbyte(TextBox1, 100)) Then RaiseEvent burn()
    End Sub

End Class
