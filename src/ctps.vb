''' <summary>
''' Calibrate TPS: shows the live raw TPS; Set closed / Set open take it into page2 38 / 39. Write
''' and Burn take the boxes into page2 and raise Write (22) or Burn (23).
''' </summary>
Public Class ctps

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Boxes = settingrows(Me, "TPS closed (ADC)", "TPS open (ADC)")
        showsettings(38, Boxes)
    End Sub

    Public Event Burn()
    Public Event Write()
    Public Event closedform()

    Friend Boxes() As TextBox

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Label1.Text = "TPS raw: " & tpsraw
    End Sub

    Private Sub SetClosed_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SetClosed.Click, SetOpen.Click
        Dim i As Integer = If(sender Is SetClosed, 0, 1)
        page2(38 + i) = tpsraw
        showsetting(Boxes(i), 38 + i)
    End Sub

    Private Sub WriteButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles WriteButton.Click, BurnButton.Click
        If Not takesettings(38, Boxes) Then Return
        If sender Is WriteButton Then RaiseEvent Write() Else RaiseEvent Burn()
    End Sub

End Class
