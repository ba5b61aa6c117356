''' <summary>
''' Basic setup: the load sensor (page2 32: 0 MAP, 1 throttle) and cylinders (33). Burn stores
''' them and raises burn, then changeloadsensor when the load sensor changed.
''' </summary>
Public Class loadsensor

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Boxes = settingrows(Me, "Cylinders")
        showsettings(33, Boxes)
        ComboBox1.SelectedIndex = page2(32)
    End Sub

    Public Event burn()
    Public Event changeloadsensor()
    Public Event closedform()

    Friend Boxes() As TextBox

    Private Sub BurnButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BurnButton.Click
        If Not takesettings(33, Boxes) Then Return
        Dim changed As Boolean = page2(32) <> ComboBox1.SelectedIndex
        page2(32) = ComboBox1.SelectedIndex
        RaiseEvent burn()
        If changed Then RaiseEvent changeloadsensor()
    End Sub

End Class
