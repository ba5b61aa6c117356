' Partial of the main MDI form that handles the data log, the status bar, COM port choice, the
' tool child windows and the upload of calibration pages over the serial port. Starting a log
' opens the shared writer logout, writes a header and sets start_time. SaveTextToFile then appends
' rate-limited, space-separated lines to that writer until the stop handler closes it. Each child
' window is kept to one instance by a flag that its close event clears. Its Write and Burn events
' only store a request code in control. Owner-drawn status panels are repainted from the
' calchanged, loggingstatus, secondarymaps and mapmode flags whenever StatusBar1 is invalidated.
' checkpage burns the current page before a different page is asked for.
#Region " Imports "

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO

#End Region

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows "

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can attach to them. Each time a menu
    ''' handler assigns a new instance, the handlers move to that instance.
    ''' </summary>
    Private WithEvents dwellform As dwelltime
    Private WithEvents ctpsform As ctps
    Private WithEvents crankingpwform As crankingpw
    Private WithEvents aseform As ase
    Private WithEvents loggingform As logging

#End Region

#Region " Logging "

    ''' <summary>
    ''' Takes 24 preformatted values in four groups of six. a1..a6, b1..b6, c1..c6 and d1..d6 map in
    ''' order to logsettings(0) through logsettings(23), and only the ones whose setting is 1 are
    ''' written. A line is written once every 2 ^ lograte calls: with lograte = 2 the counter
    ''' reaches 4 on the fourth call, so calls 4, 8, 12 and so on write.
    ''' </summary>
    Private Sub SaveTextToFile(ByVal a1 As String, ByVal a2 As String, ByVal a3 As String, ByVal a4 As String, ByVal a5 As String, ByVal a6 As String, _
   ByVal b1 As String, ByVal b2 As String, ByVal b3 As String, ByVal b4 As String, ByVal b5 As String, ByVal b6 As String, _
   ByVal c1 As String, ByVal c2 As String, ByVal c3 As String, ByVal c4 As String, ByVal c5 As String, ByVal c6 As String, _
   ByVal d1 As String, ByVal d2 As String, ByVal d3 As String, ByVal d4 As String, ByVal d5 As String, ByVal d6 As String)

        Dim Tmp As String

        ' The counter is a shared field, so it keeps counting across calls and is only zeroed when
        ' a line is due.
        logratectr = logratectr + 1

        ' The counter is reset on reaching 2 ^ lograte; >= also resets a count left above a rate
        ' that Logging > Options has since lowered.
        If logratectr >= 2 ^ lograte Then

            logratectr = 0

            Try

                ' The time column is seconds since start_time, which is set when logging starts,
                ' so the first line reads near 0.00. Each field, including the time, is followed
                ' by one space, so every line ends with a space. For example, with only
                ' logsettings(0) and logsettings(6) set, a1 = "900" and b1 = "14.7", the line is
                ' "12.34 900 14.7 ".
                Tmp = System.DateTime.Now.Subtract(start_time).TotalSeconds.ToString("0.00") & " "

                ' Each check adds one column. The column order in the file follows the logsettings
                ' index, which matches the header that MenuItem20_Click writes.
                If logsettings(0) = 1 Then
                    Tmp = Tmp & a1 & " "
                End If

                If logsettings(1) = 1 Then
                    Tmp = Tmp & a2 & " "
                End If

                If logsettings(2) = 1 Then
                    Tmp = Tmp & a3 & " "
                End If

                If logsettings(3) = 1 Then
                    Tmp = Tmp & a4 & " "
                End If

                If logsettings(4) = 1 Then
                    Tmp = Tmp & a5 & " "
                End If

                If logsettings(5) = 1 Then
                    Tmp = Tmp & a6 & " "
                End If

                If logsettings(6) = 1 Then
                    Tmp = Tmp & b1 & " "
                End If

                If logsettings(7) = 1 Then
                    Tmp = Tmp & b2 & " "
                End If

                If logsettings(8) = 1 Then
                    Tmp = Tmp & b3 & " "
                End If

                If logsettings(9) = 1 Then
                    Tmp = Tmp & b4 & " "
                End If

                If logsettings(10) = 1 Then
                    Tmp = Tmp & b5 & " "
                End If

                If logsettings(11) = 1 Then
                    Tmp = Tmp & b6 & " "
                End If

                If logsettings(12) = 1 Then
                    Tmp = Tmp & c1 & " "
                End If

                If logsettings(13) = 1 Then
                    Tmp = Tmp & c2 & " "
                End If

                If logsettings(14) = 1 Then
                    Tmp = Tmp & c3 & " "
                End If

                If logsettings(15) = 1 Then
                    Tmp = Tmp & c4 & " "
                End If

                If logsettings(16) = 1 Then
                    Tmp = Tmp & c5 & " "
                End If

                If logsettings(17) = 1 Then
                    Tmp = Tmp & c6 & " "
                End If
                If logsettings(18) = 1 Then
                    Tmp = Tmp & d1 & " "
                End If

                If logsettings(19) = 1 Then
                    Tmp = Tmp & d2 & " "
                End If

                If logsettings(20) = 1 Then
                    Tmp = Tmp & d3 & " "
                End If

                If logsettings(21) = 1 Then
                    Tmp = Tmp & d4 & " "
                End If

                If logsettings(22) = 1 Then
                    Tmp = Tmp & d5 & " "
                End If

                If logsettings(23) = 1 Then
                    Tmp = Tmp & d6 & " "
                End If

                ' Every exception from building or writing the line ends up in the empty Catch, so
                ' the caller never sees a failure here.
                logout.WriteLine(Tmp)

            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Builds the binary text of DeciValue, most significant bit first. The width is NoOfBits
    ''' rounded up in steps of 8 until the value fits. DecToBin(5) gives "00000101". DecToBin(300)
    ''' widens to 16 bits because 300 &gt; 255 and gives "0000000100101100".
    ''' </summary>
    Function DecToBin(ByVal DeciValue As Long, Optional ByVal NoOfBits As Integer = 8) As String
        ' A negative value never enters this loop, so it keeps the starting width and prints its
        ' low bits in two's complement; -1 gives "11111111".
        While DeciValue > (2 ^ NoOfBits) - 1
            NoOfBits = NoOfBits + 8
        End While
        Dim i As Integer
        For i = 0 To NoOfBits - 1
            ' Masking with 2 ^ i and dividing by 2 ^ i yields 0 or 1 for bit i. Prepending it puts
            ' lower bits to the right. The function result starts as Nothing, which concatenates
            ' as an empty string.
            DecToBin = ((DeciValue And 2 ^ i) / 2 ^ i) & DecToBin
        Next i
    End Function


#End Region

#Region " Status bar "

    ''' <summary>
    ''' Panels 2 to 5 are owner-drawn, so invalidating the bar makes StatusBar1_DrawItem repaint
    ''' them from the current flag values.
    ''' </summary>
    Private Sub UpdateStatusBar()
        StatusBar1.Invalidate()
    End Sub

    ''' <summary>
    ''' Used while firmware is being written. UpdateSBDisCon leaves this text and icon in place as
    ''' long as firmwareupdating is True.
    ''' </summary>
    Private Sub updatefirmsb()
        StatusBarPanel1.Text = "Connected to ECU - Updating firmware..."
        StatusBarPanel1.Icon = connectedicon
    End Sub

    Private Sub UpdateSBConnected()
        ' numcyls is appended to the connected text as it stands, with no formatting.
        StatusBarPanel1.Text = "Connected to ECU - Dralatec " & numcyls
        StatusBarPanel1.Icon = connectedicon
        ecuonline = True
    End Sub

    Private Sub UpdateSBDisCon()
        ' The disconnected state is not shown during a firmware update, so a dropped link at that
        ' time leaves the panel and ecuonline unchanged.
        If (firmwareupdating = False) Then
            StatusBarPanel1.Icon = notconnectedicon
            StatusBarPanel1.Text = "Not connected to ECU"
            ecuonline = False
        End If
    End Sub

    ''' <summary>
    ''' Single-instance pattern: the first call creates and shows the form, and later calls only
    ''' bring it to the front while showingpasswordentry stays True.
    ''' </summary>
    Private Sub showpwentry()
        If showingpasswordentry = False Then
            passwordentryform = New passwordenter
            passwordentryform.MdiParent = Me
            passwordentryform.Show()
            showingpasswordentry = True
        Else
            passwordentryform.BringToFront()
        End If
    End Sub

    Private Sub CopySerial()
    End Sub

    ''' <summary>
    ''' Paints the four owner-drawn panels. Each panel has a flag: when the flag is False, the panel
    ''' is filled with the bar's own back color and gets the "normal" text. When it is True, it is
    ''' filled with a light salmon color to draw attention. In both cases the text is black and
    ''' centred both ways through the shared StringFormat.
    ''' </summary>
    Private Sub StatusBar1_DrawItem(ByVal sender As Object, ByVal sbdevent As System.Windows.Forms.StatusBarDrawItemEventArgs) Handles StatusBar1.DrawItem

        Dim sf As New StringFormat

        sf.Alignment = StringAlignment.Center

        sf.LineAlignment = StringAlignment.Center

        Dim sbp As StatusBarPanel

        sbp = sbdevent.Panel

        ' Panels are matched by reference, so only the panel being drawn in this event is painted.
        If sbp Is StatusBarPanel2 Then

            Dim g As Graphics = sbdevent.Graphics

            Dim r As Rectangle = sbdevent.Bounds

            If (calchanged = False) Then

                Dim brush As New SolidBrush(StatusBar1.BackColor)

                g.FillRectangle(brush, r)

                ' The same brush is reused for the text by changing its color after the fill, and
                ' is disposed once drawing is done.
                brush.Color = Color.Black

                Dim rf As RectangleF = New RectangleF(r.X, r.Y, r.Width, r.Height)

                g.DrawString("Calibration OK", StatusBar1.Font, brush, rf, sf)

                brush.Dispose()

            Else

                Dim brush As New SolidBrush(Color.FromArgb(255, 160, 122))

                g.FillRectangle(brush, r)

                brush.Color = Color.Black

                Dim rf As RectangleF = New RectangleF(r.X, r.Y, r.Width, r.Height)

                g.DrawString("Calibration changed", StatusBar1.Font, brush, rf, sf)

                brush.Dispose()

            End If

        End If

        If sbp Is StatusBarPanel3 Then

            Dim g As Graphics = sbdevent.Graphics

            Dim r As Rectangle = sbdevent.Bounds

            If (loggingstatus = False) Then

                Dim brush As New SolidBrush(StatusBar1.BackColor)

                g.FillRectangle(brush, r)

                brush.Color = Color.Black

                Dim rf As RectangleF = New RectangleF(r.X, r.Y, r.Width, r.Height)

                g.DrawString("Not data logging", StatusBar1.Font, brush, rf, sf)

                brush.Dispose()

            Else

                Dim brush As New SolidBrush(Color.FromArgb(255, 160, 122))

                g.FillRectangle(brush, r)

                brush.Color = Color.Black

                Dim rf As RectangleF = New RectangleF(r.X, r.Y, r.Width, r.Height)

                g.DrawString("Datalogging", StatusBar1.Font, brush, rf, sf)

                brush.Dispose()

            End If

        End If

        If sbp Is StatusBarPanel4 Then

            Dim g As Graphics = sbdevent.Graphics

            Dim r As Rectangle = sbdevent.Bounds

            If (secondarymaps) = False Then

                Dim brush As New SolidBrush(StatusBar1.BackColor)

                g.FillRectangle(brush, r)

                brush.Color = Color.Black

                Dim rf As RectangleF = New RectangleF(r.X, r.Y, r.Width, r.Height)

                g.DrawString("Primary maps", StatusBar1.Font, brush, rf, sf)

                brush.Dispose()

            Else

                Dim brush As New SolidBrush(Color.FromArgb(255, 160, 122))

                g.FillRectangle(brush, r)

                brush.Color = Color.Black

                Dim rf As RectangleF = New RectangleF(r.X, r.Y, r.Width, r.Height)

                g.DrawString("Secondary maps", StatusBar1.Font, brush, rf, sf)

                brush.Dispose()

            End If

        End If

        If sbp Is StatusBarPanel5 Then

            Dim g As Graphics = sbdevent.Graphics

            Dim r As Rectangle = sbdevent.Bounds

            If (mapmode = False) Then

                Dim brush As New SolidBrush(StatusBar1.BackColor)

                g.FillRectangle(brush, r)

                brush.Color = Color.Black

                Dim rf As RectangleF = New RectangleF(r.X, r.Y, r.Width, r.Height)

                g.DrawString("Map mode off", StatusBar1.Font, brush, rf, sf)

                brush.Dispose()

            Else

                Dim brush As New SolidBrush(Color.FromArgb(255, 160, 122))

                g.FillRectangle(brush, r)

                brush.Color = Color.Black

                Dim rf As RectangleF = New RectangleF(r.X, r.Y, r.Width, r.Height)

                g.DrawString("Map mode on", StatusBar1.Font, brush, rf, sf)

                brush.Dispose()

            End If

        End If

        ' The StringFormat is created once per event for all panels and released here, after
        ' whichever panel was drawn.
        sf.Dispose()

    End Sub

#End Region

#Region " Connection "

    ''' <summary>
    ''' comport is 1-based while the combo box index is 0-based, so COM1 selects index 0. ShowDialog
    ''' blocks until the dialog closes.
    ''' </summary>
    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        connection = New Form3
        connection.ComboBox1.SelectedIndex = comport - 1
        connection.ShowDialog()
        connection.Update()

    End Sub
    ''' <summary>
    ''' Only acts while the dialog is open. Choosing index 2 sets comport and m_ModemPort to 3. The
    ''' open port is then closed, and any error from closing it is ignored.
    ''' </summary>
    Private Sub connection_PortChanged() Handles connection.PortHasChanged
        If connection.Visible = True Then
            comport = connection.ComboBox1.SelectedIndex + 1
            m_ModemPort = comport
            Try
                m_CommPort.Close()
            Catch
            End Try
        End If
    End Sub
#End Region

#Region " open forms "

    ''' <summary>
    ''' Each tool window follows the same pattern: a flag such as TuningF1 says whether an instance
    ''' is open. A click either creates a new MDI child or brings the open one to the front. The
    ''' window's close event resets the flag.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TuningF1 = False Then
            FuelMap1 = New Form2
            FuelMap1.MdiParent = Me
            FuelMap1.Show()
            TuningF1 = True
        Else
            FuelMap1.BringToFront()
        End If
    End Sub

    Private Sub ClosedF1() Handles FuelMap1.ClosedF1
        TuningF1 = False
    End Sub

    ''' <summary>
    ''' These handlers only store a request code in control. The fuel map and spark map both use 2,
    ''' 3 and 4 for write, burn and single-byte write.
    ''' </summary>
    Private Sub WriteF1() Handles FuelMap1.WriteF1
        control = 2
    End Sub

    Private Sub BurnF1() Handles FuelMap1.BurnData
        control = 3
    End Sub

    Private Sub WriteF1byte() Handles FuelMap1.writef1byte
        control = 4
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        If TuningS1 = False Then
            SparkMap1 = New form4
            SparkMap1.MdiParent = Me
            SparkMap1.Show()
            TuningS1 = True

        Else
            SparkMap1.BringToFront()
        End If
    End Sub

    Private Sub ClosedFormS1() Handles SparkMap1.ClosedForm
        TuningS1 = False
    End Sub

    Private Sub WriteS1() Handles SparkMap1.Write
        control = 2
    End Sub

    Private Sub BurnS1() Handles SparkMap1.Burn
        control = 3
    End Sub

    Private Sub Writes1byte() Handles SparkMap1.writes1byte
        control = 4
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TuningT1 = False Then
            TimingMap1 = New form6
            TimingMap1.MdiParent = Me
            TimingMap1.Show()
            TuningT1 = True
        Else
            TimingMap1.BringToFront()
        End If
    End Sub

    Private Sub ClosedFormT1() Handles TimingMap1.ClosedForm
        TuningT1 = False
    End Sub

    ''' <summary>
    ''' The timing map uses 22, 23 and 24. The dwell and ctps windows use the same 22 and 23 codes
    ''' below.
    ''' </summary>
    Private Sub WriteT1() Handles TimingMap1.Write
        control = 22
    End Sub

    Private Sub BurnT1() Handles TimingMap1.Burn
        control = 23
    End Sub

    Private Sub Writeinjtimbyte() Handles TimingMap1.writeinjtimbyte
        control = 24
    End Sub

    ''' <summary>
    ''' Starts a data log. The suggested file name is "canemslog" followed by day, month, two-digit
    ''' year, hour, minute and second with no separators. The initial directory "logs" is relative.
    ''' </summary>
    Private Sub MenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem20.Click

        Try
            With SaveFileDialog2
                .InitialDirectory = "logs"
                .RestoreDirectory = True
                .FileName = "canemslog" & Date.Now.ToString("ddMMyyHHmmss")
                .Filter = "Dralatec log files (*.log)|*.log|All files|*.*"
            End With

            If SaveFileDialog2.ShowDialog = Windows.Forms.DialogResult.OK Then

                FileName = SaveFileDialog2.FileName

                logout = New StreamWriter(FileName)

                ' The header is a title line followed by 24 lines, each holding one logsettings
                ' value in index order. A reader can use them to tell which of the 24 possible
                ' columns each data line contains.
                logout.WriteLine("{0,0}", "Dralatec Log File - Injection")

                For i As Integer = 0 To 23

                    logout.WriteLine("{0,0}", logsettings(i).ToString)

                Next

                loggingstatus = True

                ' Set after the header is written, so the time column in SaveTextToFile counts
                ' from this point.
                start_time = Now()

                If loggingformopened Then
                    loggingform.Button6.Text = "Stop logging"
                End If

                ' Start is disabled and Stop enabled, so a second writer cannot be opened over the
                ' first while this one is in use.
                MenuItem20.Enabled = False
                MenuItem51.Enabled = True
                StatusBar1.Invalidate()

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Closes the shared writer and swaps the menu items back. It also sets stoplogging, and the
    ''' logging window's button text is reset if that window is open.
    ''' </summary>
    Private Sub MenuItem51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem51.Click
        stoplogging = True
        logout.Close()
        If loggingformopened Then
            loggingform.Button6.Text = "Start logging"
        End If
        MenuItem20.Enabled = True
        MenuItem51.Enabled = False
    End Sub

    ''' <summary>
    ''' Keep the menu items in step when logging is started or stopped from the logging window
    ''' instead of the menu.
    ''' </summary>
    Private Sub startedlogging() Handles loggingform.startedlogging
        MenuItem20.Enabled = False
        MenuItem51.Enabled = True
        StatusBar1.Invalidate()
    End Sub

    Private Sub stoppedlogging() Handles loggingform.stoppedlogging
        MenuItem20.Enabled = True
        MenuItem51.Enabled = False
    End Sub

    Private Sub MenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If showingTT = False Then
            TTForm = New Form8
            TTForm.MdiParent = Me
            TTForm.Show()
            showingTT = True
        Else
            TTForm.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Closing this window also stores request 200 in control, and its GetTT event stores 401.
    ''' </summary>
    Private Sub ClosedFormTT() Handles TTForm.ClosedIt
        showingTT = False
        control = 200
    End Sub

    Private Sub GetTT() Handles TTForm.GetTT
        control = 401
    End Sub

    ''' <summary>
    ''' Converts text with ASCII encoding. Characters outside 7-bit ASCII become '?' bytes.
    ''' </summary>
    Public Shared Function ToByte(ByVal [str] As String) As Byte()
        Dim en As New System.Text.ASCIIEncoding
        Return en.GetBytes([str])
    End Function

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        If showings2 = False Then
            s2Form = New spark2form
            s2Form.MdiParent = Me
            s2Form.Show()
            showings2 = True
        Else
            s2Form.BringToFront()
        End If
    End Sub

    Private Sub closeds2() Handles s2Form.ClosedForm
        showings2 = False
    End Sub

    ''' <summary>
    ''' The second spark window uses 12, 13 and 14 for write, burn and single-byte write.
    ''' </summary>
    Private Sub Writes2() Handles s2Form.Write
        control = 12
    End Sub

    Private Sub Burns2() Handles s2Form.Burn
        control = 13
    End Sub

    Private Sub Writes2byte() Handles s2Form.writes2byte
        control = 14
    End Sub

    Private Sub MenuItem40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem40.Click
        If showingdwell = False Then
            dwellform = New dwelltime
            dwellform.MdiParent = Me
            dwellform.Show()
            showingdwell = True
        Else
            dwellform.BringToFront()
        End If
    End Sub

    Private Sub closeddwell() Handles dwellform.closedform
        showingdwell = False
    End Sub

    Private Sub Write() Handles dwellform.Write
        control = 22
    End Sub

    Private Sub Burn() Handles dwellform.Burn
        control = 23
    End Sub

    Private Sub Writectps() Handles ctpsform.Write
        control = 22
    End Sub

    Private Sub Burntcps() Handles ctpsform.Burn
        control = 23
    End Sub

    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        If showingctps = False Then
            ctpsform = New ctps
            ctpsform.MdiParent = Me
            ctpsform.Show()
            showingctps = True
        Else
            ctpsform.BringToFront()
        End If
    End Sub

    Private Sub closedctps() Handles ctpsform.closedform
        showingctps = False
    End Sub

    ''' <summary>
    ''' The cranking pulse width and ase windows share the codes 32 for write and 33 for burn.
    ''' </summary>
    Private Sub Writecrankingpw() Handles crankingpwform.Write
        control = 32
    End Sub

    Private Sub Burncrankingpw() Handles crankingpwform.Burn
        control = 33
    End Sub

    Private Sub MenuItem34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If showingcrankingpw = False Then
            crankingpwform = New crankingpw
            crankingpwform.MdiParent = Me
            crankingpwform.Show()
            showingcrankingpw = True
        Else
            crankingpwform.BringToFront()
        End If
    End Sub

    Private Sub closedcrankingpw() Handles crankingpwform.closedform
        showingcrankingpw = False
    End Sub

    Private Sub Writease() Handles aseform.Write
        control = 32
    End Sub

    Private Sub Burnase() Handles aseform.Burn
        control = 33
    End Sub

    Private Sub MenuItem35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If showingase = False Then
            aseform = New ase
            aseform.MdiParent = Me
            aseform.Show()
            showingase = True
        Else
            aseform.BringToFront()
        End If
    End Sub

    Private Sub closedase() Handles aseform.closedform
        showingase = False
    End Sub

    Private Sub MenuItem26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem26.Click
        savesettings()
    End Sub

#End Region

#Region " Check page "

    ''' <summary>
    ''' Called before a page change. If the calibration has changed and a different page is
    ''' requested, the current page is burned first. For example, with currentpage = 1, a request
    ''' for page 2 sends page "B". A request for the current page sends nothing. Only pages 0 to 2
    ''' are burned here, and changedcalib is always reset to -1.
    ''' </summary>
    Private Sub checkpage(ByVal requestedpage As Integer)

        changedcalib = -1

        If calchanged = True Then
            If requestedpage <> currentpage Then
                If currentpage = 0 Then
                    burnpage("A", 0)
                ElseIf currentpage = 1 Then
                    burnpage("B", 1)
                ElseIf currentpage = 2 Then
                    burnpage("C", 2)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Protocol order matters: the page letter selects the page and one reply byte is read. Then
    ''' "w" is sent, followed by exactly 256 bytes from the matching page array in index order.
    ''' Finally "b" is sent and one more reply byte is read. currentpage is updated as soon as the
    ''' page is selected.
    ''' </summary>
    Private Sub burnpage(ByVal S As String, ByVal P As Integer)
        m_CommPort.Write(System.Text.ASCIIEncoding.ASCII.GetBytes(S))
        m_CommPort.Read(1)
        currentpage = P
        m_CommPort.Write(System.Text.ASCIIEncoding.ASCII.GetBytes("w"))
        Dim TmpByte As Byte
        ' Sends one byte per Write call. Index 0 to 255 covers the 256 bytes of the chosen page
        ' array.
        For CalCtr As Integer = 0 To 255
            If P = 0 Then
                TmpByte = page0(CalCtr)
            ElseIf P = 1 Then
                TmpByte = page1(CalCtr)
            ElseIf P = 2 Then
                TmpByte = page2(CalCtr)
            ElseIf P = 3 Then
                TmpByte = page3(CalCtr)
            ElseIf P = 4 Then
                TmpByte = page4(CalCtr)
            ElseIf P = 5 Then
                TmpByte = page5(CalCtr)
            ElseIf P = 6 Then
                TmpByte = page6(CalCtr)
            ElseIf P = 7 Then
                TmpByte = page7(CalCtr)
            ElseIf P = 8 Then
                TmpByte = page8(CalCtr)
            End If
            m_CommPort.Write(New Byte() {TmpByte})
        Next
        m_CommPort.Write(System.Text.ASCIIEncoding.ASCII.GetBytes("b"))
        m_CommPort.Read(1)
    End Sub

#End Region

End Class
