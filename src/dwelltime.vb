''' <summary>
''' Shows page2 bytes 40 and 41 at a tenth per step (byte 35 shows 3.5); either button hands
''' takesettings both bytes from index 40, and only when it returns True does WriteButton raise
''' Write and BurnButton raise Burn.
''' </summary>
Public Class dwelltime

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event Burn()
    Public Event Write()
    Public Event closedform()

    Private Sub dwelltime_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        showsetting(TextBox1, 40, 0.1)
        showsetting(TextBox2, 41, 0.1)
    End Sub

    Private Sub BurnButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BurnButton.Click, WriteButton.Click
        If Not takesettings(40, settingbyte(TextBox1, 0.1), settingbyte(TextBox2, 0.1)) Then Return
        If sender Is WriteButton Then RaiseEvent Write() Else RaiseEvent Burn()
    End Sub

End Class
