''' <summary>
''' Edits page2 bytes 47 to 49 through three boxes; Burn and Write share one handler, which stores
''' all three only when every box is valid and then raises the event of the button clicked.
''' </summary>
Public Class transientadvance

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event Burn()
    Public Event Write()
    Public Event closedtransientadvance()

    Private Sub transientadvance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        showsetting(TextBox1, 47)
        showsetting(TextBox2, 48)
        showsetting(TextBox3, 49)
    End Sub

    Private Sub BurnButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BurnButton.Click, WriteButton.Click
        If Not takesettings(47, settingbyte(TextBox1), settingbyte(TextBox2), settingbyte(TextBox3)) Then Return
        If sender Is WriteButton Then RaiseEvent Write() Else RaiseEvent Burn()
    End Sub

End Class
