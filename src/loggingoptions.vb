Public Class loggingoptions

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event closedform()

    Friend Boxes(23) As CheckBox

    ''' <summary>A box for each of the 24 channels, in four columns of six, ticked from logsettings.</summary>
    Private Sub loggingoptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For i As Integer = 0 To 23
            Boxes(i) = New CheckBox
            With Boxes(i)
                .Text = logging.channels(i)
                .Left = 8 + (i \ 6) * 130
                .Top = 8 + (i Mod 6) * 20
                .Width = 126
                .Checked = logsettings(i) = 1
            End With
        Next
        Controls.AddRange(Boxes)
        Rate.Value = lograte
    End Sub

    ''' <summary>
    ''' Sets logsettings and lograte and writes them to the log settings file that Form1_Load
    ''' reads (a title line, the rate, then the 24 flags, 1 on, 0 off), and closes.
    ''' </summary>
    Private Sub Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save.Click
        Dim s As String = "Log settings: log rate (a line every 2^n frames), then the 24 channels, 1 on, 0 off" & vbCrLf
        lograte = Rate.Value
        s &= lograte & vbCrLf
        For i As Integer = 0 To 23
            logsettings(i) = If(Boxes(i).Checked, 1, 0)
            s &= logsettings(i) & vbCrLf
        Next
        IO.File.WriteAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "logsettings.cfg"), s)
        Close()
    End Sub

End Class
