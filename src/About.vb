''' <summary>
''' About: the program's name and its assembly's version; OK closes it.
''' </summary>
Public Class About

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Label1.Text = "Ignition Tuner" & vbCrLf & "Version " & GetType(About).Assembly.GetName().Version.ToString()
    End Sub

    Public Event closedform()

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Close()
    End Sub

End Class
