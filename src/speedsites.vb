''' <summary>
''' The 18 speed sites, page2 0-17 in rpm. Burn stores them, raises burn, then changedspeedsites so
''' Form1 relabels the open maps.
''' </summary>
Public Class speedsites

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Boxes = siterows(Me, 18)
        For Each b As TextBox In Boxes
            b.Tag = 100
        Next
        showsettings(0, Boxes)
    End Sub

    Public Event burn()
    Public Event changedspeedsites()
    Public Event closedform()

    Friend Boxes() As TextBox

    Private Sub BurnButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BurnButton.Click
        If takesettings(0, Boxes) Then
            RaiseEvent burn()
            RaiseEvent changedspeedsites()
        End If
    End Sub

End Class
