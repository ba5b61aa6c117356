''' <summary>
''' Cranking rpm (page2 45, rpm / 10) and cranking advance (46, deg).
''' </summary>
Public Class crankingrpm

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Boxes = settingrows(Me, "Cranking rpm", "Cranking advance (deg)")
        ' Page2 45 holds cranking rpm / 10, and this Tag of 10 on the rpm box is set before
        ' showsettings fills the boxes.
        Boxes(0).Tag = 10
        showsettings(45, Boxes)
    End Sub

    Public Event burn()
    Public Event closedform()

    Friend Boxes() As TextBox

    Private Sub BurnButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BurnButton.Click
        ' Burn is raised only when takesettings returns True.
        If takesettings(45, Boxes) Then RaiseEvent burn()
    End Sub

End Class
