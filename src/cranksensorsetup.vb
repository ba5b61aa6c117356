''' <summary>
''' Static timing: crank teeth, missing teeth, trigger angle and fixed advance, page2 34-37.
''' </summary>
Public Class cranksensorsetup

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Boxes = settingrows(Me, "Crank teeth", "Missing teeth", "Trigger angle (deg)", "Fixed advance, 0 = off")
        showsettings(34, Boxes)
    End Sub

    Public Event burn()
    Public Event closedform()

    Friend Boxes() As TextBox

    Private Sub BurnButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BurnButton.Click
        If takesettings(34, Boxes) Then RaiseEvent burn()
    End Sub

End Class
