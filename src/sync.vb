Option Strict On

Public Class sync

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Event closedform()
    Public Event fetchtimes()

    Private bars(126) As Panel
    Private Sub sync_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        For i = 0 To 125
            bars(i) = New Panel
            With bars(i)
                .Width = 2
                .Height = 20
                .Top = 275
                .Left = 5 + i * 5
                .Tag = i
                .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            End With
        Next
        GroupBox1.Controls.AddRange(bars) ' Add all bars to the group box
        For i = 0 To 125
            bars(i).BringToFront()
        Next
    End Sub

    Private Sub Fetch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fetch.Click
        Try

            RaiseEvent fetchtimes()
            Dim times As Integer
            ' Clearing first means teeth with no reply show zero.
            For times = 0 To 255
                page3(times) = 0
            Next
            times = 0
            If ecuonline Then
                ' Waits at most 1500 x 10 ms, about 15 s, for the reply. When the unit is offline
                ' there is no wait.
                While Not gotcranksensor And times < 1500
                    times += 1
                    System.Threading.Thread.Sleep(10)
                End While
            End If
            System.Threading.Thread.Sleep(500)
            Dim longest As Integer
            Dim denominatorscale As Double
            Dim time As Double

            TextBox1.Text = ""
            For times = 1 To 125
                ' Each tooth is two bytes, low byte first, at page3(2n) and page3(2n+1), and each
                ' count is 0.004 ms. For example, bytes 232 and 3 give 1000 counts, which is 4.000
                ' ms.
                time = (page3(times * 2) + page3(times * 2 + 1) * 256) * 0.004
                TextBox1.Text = TextBox1.Text & TwoDigit(times) & "                      " & ThreeDigit(time) & " ms" & vbCrLf
            Next
            time = (page3(252) + page3(253) * 256) * 0.004
            TextBox1.Text = TextBox1.Text & TwoDigit(126) & "                      " & ThreeDigit(time) & " ms"
            Dim barheight As Integer
            longest = 0
            For times = 1 To 126
                If longest < page3(times * 2) + page3(times * 2 + 1) * 256 Then longest = page3(times * 2) + page3(times * 2 + 1) * 256
            Next

            ' The longest interval becomes a 275 px bar. For example, if the longest is 2000, then
            ' 1000 counts draws 138 px. When every interval is zero, every bar is drawn at zero.
            If longest > 0 Then denominatorscale = 275 / longest

            For times = 1 To 126
                barheight = CInt((page3(times * 2) + page3(times * 2 + 1) * 256) * denominatorscale)
                bars(times - 1).Height = barheight
                ' All bars end at 295.
                bars(times - 1).Top = 295 - barheight
            Next

        Catch ex As Exception
        End Try


    End Sub
    Function TwoDigit(ByVal x As Integer) As String ' converts int to 2 digit string
        Return x.ToString.PadLeft(2, "0"c)
    End Function
    Function ThreeDigit(ByVal x As Double) As String ' formats with 3 decimals, padded to 8 characters
        Return x.ToString("n3").PadLeft(8, "0"c)
    End Function


End Class
