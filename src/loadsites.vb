''' <summary>
''' The 14 load sites, page2 18-31, in the load sensor's unit. Burn stores them, raises burn, then
''' changedloadsites so Form1 relabels the open maps.
''' </summary>
Public Class loadsites

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Boxes = siterows(Me, 14)
        copyaxissitesin()
    End Sub

    Public Event burn()
    Public Event changedloadsites()
    Public Event closedform()

    Friend Boxes() As TextBox

    ''' <summary>Shows the sites again, in kPa or % throttle as page2(32) says.</summary>
    Public Sub copyaxissitesin()
        Label1.Text = "Load sites in " & If(page2(32) = 1, "% throttle", "kPa")
        showsettings(18, Boxes)
    End Sub

    Private Sub BurnButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BurnButton.Click
        If takesettings(18, Boxes) Then
            RaiseEvent burn()
            RaiseEvent changedloadsites()
        End If
    End Sub

End Class
