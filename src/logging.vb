Public Class logging

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event closedform()
    Public Event startedlogging()
    Public Event stoppedlogging()

    ''' <summary>The 24 log channels in the order of the flags and of a log line's fields.</summary>
    Friend Shared ReadOnly channels() As String = {"RPM", "Load", "Throttle", "Coolant", "Air temp", "Battery",
        "AFR", "O2 volts", "Advance", "Dwell", "Speed site", "Load site",
        "Output 1", "Output 2", "Rev limiter", "Launch control", "Gear cut", "Secondary maps",
        "Map mode", "Cranking", "TPS raw", "Transient advance", "Sync errors", "Status bits"}

    ''' <summary>
    ''' Reads a log that Logging > Start wrote: a title line, the 24 channel flags, then lines of
    ''' the time and the present channels, each followed by a space. Returns the rows, the column
    ''' names first ("Time" and the channels flagged 1); a file whose title line is not a log's
    ''' shows a message and gives Nothing.
    ''' </summary>
    Friend Shared Function readlog(ByVal file As String) As List(Of String())
        Dim lines() As String = IO.File.ReadAllLines(file)
        If lines.Length < 25 OrElse Not lines(0) Like "* Log File - Injection" Then
            MsgBox(file & " is not a log file")
            Return Nothing
        End If
        Dim names As New List(Of String)({"Time"})
        For i As Integer = 0 To 23
            If lines(i + 1) = "1" Then names.Add(channels(i))
        Next
        Dim rows As New List(Of String())({names.ToArray()})
        For i As Integer = 25 To lines.Length - 1
            rows.Add(lines(i).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries))
        Next
        Return rows
    End Function

    Private Sub logging_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Button6.Text = If(loggingstatus, "Stop logging", "Start logging")
    End Sub

    ''' <summary>Shows a chosen log's columns under their names.</summary>
    Private Sub Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Open.Click
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Return
        Dim rows As List(Of String()) = readlog(OpenFileDialog1.FileName)
        If rows Is Nothing Then Return
        ListView1.Clear()
        For Each n As String In rows(0)
            ListView1.Columns.Add(n, 80, HorizontalAlignment.Right)
        Next
        ListView1.BeginUpdate()
        For i As Integer = 1 To rows.Count - 1
            ListView1.Items.Add(New ListViewItem(rows(i)))
        Next
        ListView1.EndUpdate()
    End Sub

    ''' <summary>Starts or stops logging as Logging > Start and Stop do.</summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim f As Form1 = CType(MdiParent, Form1)
        If f.MenuItem51.Enabled Then
            f.MenuItem51.PerformClick()
            RaiseEvent stoppedlogging()
        Else
            f.MenuItem20.PerformClick()
            If loggingstatus Then RaiseEvent startedlogging()
        End If
    End Sub

End Class
