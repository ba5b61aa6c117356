Public Class excel

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event ClosedForm()

    ''' <summary>
    ''' Writes a chosen log as a .csv of the same name beside it: a header row of the column
    ''' names, then the log's rows, comma-separated.
    ''' </summary>
    Private Sub Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Export.Click
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Return
        Dim rows As List(Of String()) = logging.readlog(OpenFileDialog1.FileName)
        If rows Is Nothing Then Return
        Dim csv As String = IO.Path.ChangeExtension(OpenFileDialog1.FileName, "csv")
        IO.File.WriteAllLines(csv, rows.Select(Function(r) String.Join(",", r)))
        Label1.Text = "Written " & csv
    End Sub

End Class
