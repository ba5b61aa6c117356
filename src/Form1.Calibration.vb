' Handles the main MDI window's file and menu actions: it saves and loads the three setting pages
' (page0, page1, page2) as a text file, sends toolbar buttons to menu handlers, and opens each
' tuning child form at most once. Child forms raise Write, Burn and similar events, and these
' handlers turn them into numeric request codes in the shared control field. Loading a file sets
' multipleburn and control to 3. chkburn then steps control through 13, 23 and 200 while a wait
' form shows progress through waitstatus. Each child form has a showing flag: the open handler
' sets it and the form's close event clears it, so the flag and the form field must stay paired.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " General Menu Functions "

    ''' <summary>
    ''' Asks for a target path, then writes a header line followed by the three pages, each as 14
    ''' lines of 18 space-separated values. The loop steps by 18 while count is below 250, so count
    ''' runs 0, 18, ..., 234, and the last line of a page holds indexes 234 to 251, which is 252
    ''' values per page. MenuItem27_Click reads exactly this layout back, so changing the line width
    ''' or line count here needs the same change there. Any error is shown in a message box.
    ''' </summary>
    Private Sub savesettings()

        ' Create an instance of StreamWriter to write text to a file.
        Dim sw As System.IO.StreamWriter

        Try
            With SaveFileDialog1
                ' A relative folder name, resolved against the current directory. RestoreDirectory
                ' puts the current directory back after the dialog closes, so later relative paths
                ' resolve the same way.
                .InitialDirectory = "maps"
                .RestoreDirectory = True
                ' The default name is the prefix plus a 12-digit timestamp: day, month, two-digit
                ' year, hours, minutes and seconds.
                .FileName = "canemsmap" & Date.Now.ToString("ddMMyyHHmmss")
                .Filter = "Dralatec ECU files (*.can)|*.can|All files|*.*"
                Dim count As Integer
                If .ShowDialog() = DialogResult.OK Then
                    ' The chosen path goes into the shared FileName field, which the open handler
                    ' also sets.
                    FileName = SaveFileDialog1.FileName
                    sw = New System.IO.StreamWriter(FileName)
                    ' This text must match the line MenuItem27_Click compares against, character
                    ' for character, or the saved file is rejected when loaded. The {0,0} format
                    ' has zero alignment, so the text is written unpadded.
                    sw.WriteLine("{0,0}", "Dralatec ECU Settings - Ignition Only v2.00")

                    count = 0
                    Do While count < 250
                        sw.WriteLine("{0,0}", page0(count) & " " & page0(count + 1) & " " & page0(count + 2) & " " & page0(count + 3) & " " & page0(count + 4) & " " & page0(count + 5) & " " & page0(count + 6) & " " & page0(count + 7) & " " & page0(count + 8) & " " & page0(count + 9) & " " & page0(count + 10) & " " & page0(count + 11) & " " & page0(count + 12) & " " & page0(count + 13) & " " & page0(count + 14) & " " & page0(count + 15) & " " & page0(count + 16) & " " & page0(count + 17))

                        count = count + 18
                    Loop

                    ' page1 is written straight after page0's 14 lines, in the same 18-per-line
                    ' layout.
                    count = 0
                    Do While count < 250
                        sw.WriteLine("{0,0}", page1(count) & " " & page1(count + 1) & " " & page1(count + 2) & " " & page1(count + 3) & " " & page1(count + 4) & " " & page1(count + 5) & " " & page1(count + 6) & " " & page1(count + 7) & " " & page1(count + 8) & " " & page1(count + 9) & " " & page1(count + 10) & " " & page1(count + 11) & " " & page1(count + 12) & " " & page1(count + 13) & " " & page1(count + 14) & " " & page1(count + 15) & " " & page1(count + 16) & " " & page1(count + 17))

                        count = count + 18
                    Loop

                    ' page2 comes last, giving 43 lines in all with the header.
                    count = 0
                    Do While count < 250
                        sw.WriteLine("{0,0}", page2(count) & " " & page2(count + 1) & " " & page2(count + 2) & " " & page2(count + 3) & " " & page2(count + 4) & " " & page2(count + 5) & " " & page2(count + 6) & " " & page2(count + 7) & " " & page2(count + 8) & " " & page2(count + 9) & " " & page2(count + 10) & " " & page2(count + 11) & " " & page2(count + 12) & " " & page2(count + 13) & " " & page2(count + 14) & " " & page2(count + 15) & " " & page2(count + 16) & " " & page2(count + 17))

                        count = count + 18
                    Loop

                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' Check sw again for nothing, and call Close.
            If Not sw Is Nothing Then
                ' sw is assigned only after the dialog returns OK, so on Cancel it is still
                ' Nothing and is skipped. Close flushes the buffered lines to the file.
                sw.Close()
            End If
        End Try

    End Sub
    Private Sub MenuItem28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem28.Click
        ' Closing the main form also closes its MDI children.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Maps each toolbar button to the handler its menu item uses, passing the toolbar's sender and
    ''' arguments through. Buttons 9 and 10 each run two menu actions, in the order written. Buttons
    ''' 12 and 7 first check whether their menu item is enabled, so the toolbar cannot start an
    ''' action the menu is currently blocking.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        If e.Button Is ToolBarButton1 Then
            MenuItem27_Click(sender, e)
        ElseIf e.Button Is ToolBarButton2 Then
            MenuItem26_Click(sender, e)
        ElseIf e.Button Is ToolBarButton9 Then
            MenuItem30_Click(sender, e)
            MenuItem67_Click(sender, e)
        ElseIf e.Button Is ToolBarButton10 Then
            MenuItem68_Click(sender, e)
            MenuItem61_Click(sender, e)
        ElseIf e.Button Is ToolBarButton3 Then
            MenuItem72_Click(sender, e)
        ElseIf e.Button Is ToolBarButton16 Then
            MenuItem77_Click(sender, e)

        ElseIf e.Button Is ToolBarButton12 Then
            If MenuItem20.Enabled Then
                MenuItem20_Click(sender, e)
            End If
        ElseIf e.Button Is ToolBarButton7 Then
            If MenuItem51.Enabled Then
                MenuItem51_Click(sender, e)
            End If
        ElseIf e.Button Is ToolBarButton4 Then
            MenuItem52_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Loads a settings file into page0, page1 and page2 after a confirmation prompt, then starts
    ''' the multi-step burn sequence. The pages are copied into kept before any value is
    ''' overwritten, so a failure partway through restores all three pages instead of leaving a mix
    ''' of old and new values. A header mismatch throws before that copy exists; kept is still
    ''' Nothing then, so only the message is shown.
    ''' </summary>
    Private Sub MenuItem27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem27.Click
        Dim kept As Byte()() = Nothing
        Try
            With OpenFileDialog1
                .InitialDirectory = "maps"
                .RestoreDirectory = True
                .Filter = "Dralatec ECU files (*.can)|*.can|All files|*.*"
                If .ShowDialog() = DialogResult.OK Then
                    FileName = OpenFileDialog1.FileName
                    ' The reader is kept in the sr field, and Finally closes it whether the user
                    ' confirms, cancels or the read fails.
                    sr = New IO.StreamReader(OpenFileDialog1.OpenFile())
                    Dim style As MsgBoxStyle = MsgBoxStyle.OKCancel   ' Define buttons.
                    Dim response As MsgBoxResult
                    Dim title As String = "Overwrite ECU settings?"   ' Define title.
                    ' Display message.
                    response = MsgBox("Are you sure you want to overwrite the existing ECU settings?", style, title)
                    ' On Cancel the file is left unread and the pages are untouched.
                    If response = MsgBoxResult.OK Then    ' User chose OK.
                        Dim tline As String
                        tline = sr.ReadLine()
                        ' This must equal the header savesettings writes. Any other first line
                        ' counts as incompatible, including an empty file, where ReadLine returns
                        ' Nothing and compares unequal.
                        If tline <> "Dralatec ECU Settings - Ignition Only v2.00" Then
                            Throw New Exception
                        End If
                        Dim count2, count3, count4 As Integer
                        Dim cleanstring() As String
                        ' Clone gives separate copies of the value arrays, so later writes into
                        ' the pages do not change the snapshot.
                        kept = New Byte()() {page0.Clone(), page1.Clone(), page2.Clone()}

                        ' Each page is read as 14 lines of 18 space-separated values, the same
                        ' layout savesettings writes. A line with fewer than 18 fields throws, and
                        ' the general handler puts the pages back as they were and reports the
                        ' file as not compatible.
                        Do While count4 < 14
                            ' If the file ends early, ReadLine returns Nothing and Split throws,
                            ' which also leads to the restore.
                            cleanstring = sr.ReadLine().Split(" ")
                            For count3 = 0 To UBound(cleanstring)
                                Replace(cleanstring(count3), " ", "")
                            Next
                            For count2 = 0 To 17
                                page0(count2 + (18 * count4)) = cleanstring(count2)
                            Next
                            count4 = count4 + 1
                        Loop
                        count4 = 0
                        ' page1's 14 lines follow page0's directly, in the order savesettings
                        ' wrote them.
                        Do While count4 < 14
                            cleanstring = sr.ReadLine().Split(" ")
                            For count3 = 0 To UBound(cleanstring)
                                Replace(cleanstring(count3), " ", "")
                            Next
                            For count2 = 0 To 17
                                page1(count2 + (18 * count4)) = cleanstring(count2)
                            Next
                            count4 = count4 + 1
                        Loop
                        count4 = 0
                        Do While count4 < 14
                            cleanstring = sr.ReadLine().Split(" ")
                            For count3 = 0 To UBound(cleanstring)
                                Replace(cleanstring(count3), " ", "")
                            Next
                            For count2 = 0 To 17
                                page2(count2 + (18 * count4)) = cleanstring(count2)
                            Next
                            count4 = count4 + 1
                        Loop


                        ' multipleburn together with control 3 starts the sequence chkburn walks:
                        ' 3, 13, 23, then 200.
                        multipleburn = True
                        control = 3

                    End If
                End If
            End With
        Catch ex As DivideByZeroException
        Catch ex As Exception
            ' A DivideByZeroException is caught by the earlier empty clause, so it gets neither
            ' the restore nor this message. For any other error, CopyTo writes each snapshot back
            ' over its page from index 0 before the user is told.
            If kept IsNot Nothing Then kept(0).CopyTo(page0, 0) : kept(1).CopyTo(page1, 0) : kept(2).CopyTo(page2, 0)
            MsgBox("File is not compatible with this firmware.")
        Finally
            ' Check sr again for nothing, and call Close.
            If Not sr Is Nothing Then
                sr.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Shows at most one please-wait child while showingpleasewait is True; a repeat call only
    ''' brings the existing form to the front. chkburn queues this call through BeginInvoke, so it
    ''' runs on the form's UI thread.
    ''' </summary>
    Private Sub waitform()
        If showingpleasewait = False Then
            pleasewaitform = New pleasewait
            pleasewaitform.MdiParent = Me
            pleasewaitform.Show()
            showingpleasewait = True

        Else
            pleasewaitform.BringToFront()

        End If
    End Sub
    ''' <summary>
    ''' Does nothing unless the wait form is showing, so a second call has no effect.
    ''' </summary>
    Private Sub closewaitplease()
        If showingpleasewait = True Then
            pleasewaitform.Close()
            showingpleasewait = False
        End If
    End Sub
    ''' <summary>
    ''' Advances the burn sequence one step per call. With multipleburn False, control goes straight
    ''' to 200. Otherwise control moves from 3 to 13, 13 to 23, and 23 to 200, and waitstatus is set
    ''' to 66, 133 and 200 for the wait form. The step from 23 also clears multipleburn and queues
    ''' the wait form's closing and the child cleanup. A control value other than 3, 13 or 23 leaves
    ''' control unchanged and waitstatus at 0.
    ''' </summary>
    Private Sub chkburn()
        If multipleburn = False Then
            control = 200
        Else


            waitstatus = 0
            ' BeginInvoke queues the call on the UI thread and returns at once, so the queued
            ' methods run later, in the order they were queued.
            BeginInvoke(New MethodInvoker(AddressOf waitform))
            If control = 3 Then
                waitstatus = 66
                control = 13
            ElseIf control = 13 Then
                waitstatus = 133
                control = 23
            ElseIf control = 23 Then
                waitstatus = 200
                control = 200
                multipleburn = False
                ' closewaitplease is queued before closeforms, so the wait form is closed and
                ' showingpleasewait cleared first. If closeforms closed it instead, the flag would
                ' stay True and the next waitform call would act on a closed form.
                BeginInvoke(New MethodInvoker(AddressOf closewaitplease))
                BeginInvoke(New MethodInvoker(AddressOf closeforms))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Closes every MDI child except RealTimeDisplay, outputstextform and RuntimeDisplay, then
    ''' calls defaultdisplay. MdiChildren returns an array, so closing forms inside the loop does
    ''' not disturb the iteration.
    ''' </summary>
    Private Sub closeforms()
        Dim child As Form
        For Each child In Me.MdiChildren
            If child IsNot RealTimeDisplay Then
                If child IsNot outputstextform Then
                    If child IsNot RuntimeDisplay Then
                        child.Close()
                    End If
                End If
            End If
        Next child
        defaultdisplay()
    End Sub
#End Region

#Region "Open Forms"
    ''' <summary>
    ''' f2form's request codes: 72 for Write, 73 for Burn and 74 for a single-byte write.
    ''' </summary>
    Private Sub Writef2() Handles f2form.Write
        control = 72
    End Sub
    Private Sub Burnf2() Handles f2form.Burn

        control = 73
    End Sub
    Private Sub WriteF2byte() Handles f2form.writef2byte
        control = 74
    End Sub
    ''' <summary>
    ''' Opens the form at most once. The first call creates it, makes this window its MDI parent and
    ''' shows it. Later calls only bring it to the front until closedf2 clears showingf2. The other
    ''' open handlers below follow the same pattern, each with its own flag and form field.
    ''' </summary>
    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If showingf2 = False Then
            f2form = New fuel2form
            f2form.MdiParent = Me
            f2form.Show()
            showingf2 = True
        Else
            f2form.BringToFront()

        End If


    End Sub
    ''' <summary>
    ''' Clearing the flag makes the next open create a new form instead of reusing the closed one.
    ''' </summary>
    Private Sub closedf2() Handles f2form.ClosedForm
        showingf2 = False
    End Sub
    Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If showingct = False Then
            ctform = New crankingtemp
            ctform.MdiParent = Me
            ctform.Show()
            showingct = True

        Else
            ctform.BringToFront()

        End If
    End Sub
    Private Sub closedct() Handles ctform.closedform
        showingct = False
    End Sub
    ''' <summary>
    ''' ctform, rtform, atform, pwmwarmupform and pwmfuelcorrform all send 32 for Write and 33 for
    ''' Burn, so control does not record which form made the request.
    ''' </summary>
    Private Sub Writect() Handles ctform.Write
        control = 32
    End Sub
    Private Sub Burnct() Handles ctform.Burn
        control = 33
    End Sub
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If showingrt = False Then
            rtform = New runningtemp
            rtform.MdiParent = Me
            rtform.Show()
            showingrt = True

        Else
            rtform.BringToFront()

        End If
    End Sub
    Private Sub closedrt() Handles rtform.closedform
        showingrt = False
    End Sub
    Private Sub Writert() Handles rtform.Write
        control = 32
    End Sub
    Private Sub Burnrt() Handles rtform.Burn
        control = 33
    End Sub
    Private Sub MenuItem41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If showingat = False Then
            atform = New airtemp
            atform.MdiParent = Me
            atform.Show()
            showingat = True

        Else
            atform.BringToFront()

        End If
    End Sub
    Private Sub closedat() Handles atform.closedform
        showingat = False
    End Sub
    Private Sub Writeat() Handles atform.Write
        control = 32
    End Sub
    Private Sub Burnat() Handles atform.Burn
        control = 33
    End Sub
    ''' <summary>
    ''' The flag is showingpwarmup while the field is pwmwarmupform, and closedpwmwarmup clears that
    ''' same flag.
    ''' </summary>
    Private Sub MenuItem45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If showingpwarmup = False Then
            pwmwarmupform = New pwmwarmup
            pwmwarmupform.MdiParent = Me
            pwmwarmupform.Show()
            showingpwarmup = True

        Else
            pwmwarmupform.BringToFront()

        End If
    End Sub
    Private Sub closedpwmwarmup() Handles pwmwarmupform.closedform
        showingpwarmup = False
    End Sub
    Private Sub Writepw() Handles pwmwarmupform.Write
        control = 32
    End Sub
    Private Sub Burnpw() Handles pwmwarmupform.Burn
        control = 33
    End Sub
    Private Sub MenuItem32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem32.Click
        If showingload = False Then
            loadsensorform = New loadsensor
            loadsensorform.MdiParent = Me
            loadsensorform.Show()
            showingload = True

        Else
            loadsensorform.BringToFront()
        End If
    End Sub
    Private Sub closedload() Handles loadsensorform.closedform
        showingload = False
    End Sub
    ''' <summary>
    ''' The load sensor, rev limit, fan, shift light, crank sensor and load sites burns all set
    ''' control to 23, the value chkburn treats as the last step of a file-load burn.
    ''' </summary>
    Private Sub burnls() Handles loadsensorform.burn
        control = 23
    End Sub
    Private Sub MenuItem42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If showingoxysetup = False Then
            oxysetupform = New oxysetup
            oxysetupform.MdiParent = Me
            oxysetupform.Show()
            showingoxysetup = True

        Else
            oxysetupform.BringToFront()
        End If
    End Sub
    Private Sub closedoxysetup() Handles oxysetupform.closedform
        showingoxysetup = False
    End Sub
    ''' <summary>
    ''' The oxygen setup, oxygen feedback and idle-related forms send only a Burn request, code 33,
    ''' with no Write code.
    ''' </summary>
    Private Sub burnox() Handles oxysetupform.Burn
        control = 33
    End Sub
    Private Sub MenuItem44_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If showingoxfb = False Then
            oxyfeedbackform = New oxyfeedback
            oxyfeedbackform.MdiParent = Me
            oxyfeedbackform.Show()
            showingoxfb = True

        Else
            oxyfeedbackform.BringToFront()
        End If
    End Sub
    Private Sub closedoxyfb() Handles oxyfeedbackform.closedform
        showingoxfb = False
    End Sub
    Private Sub burnoxfb() Handles oxyfeedbackform.burn
        control = 33
    End Sub
    Private Sub MenuItem43_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If showingafrtarget = False Then
            afrtargetform = New afrtargetmap
            afrtargetform.MdiParent = Me
            afrtargetform.Show()
            showingafrtarget = True
        Else
            afrtargetform.BringToFront()
        End If
    End Sub
    Private Sub closedafrtarg() Handles afrtargetform.ClosedForm
        showingafrtarget = False
    End Sub
    ''' <summary>
    ''' The AFR target form has its own codes: 82 for write, 83 for burn and 84 for a single-byte
    ''' write.
    ''' </summary>
    Private Sub burnoxtarget() Handles afrtargetform.Burn
        control = 83
    End Sub
    Private Sub writeoxtarget() Handles afrtargetform.Write
        control = 82
    End Sub
    Private Sub writeoxtargetbyte() Handles afrtargetform.writeafrbyte
        control = 84
    End Sub
    Private Sub MenuItem39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem39.Click
        If showingrevlim = False Then
            revlimitform = New revlimit
            revlimitform.MdiParent = Me
            revlimitform.Show()
            showingrevlim = True
        Else
            revlimitform.BringToFront()
        End If
    End Sub
    Private Sub closedrevlim() Handles revlimitform.closedform
        showingrevlim = False
    End Sub
    Private Sub burnrevlm() Handles revlimitform.burn
        control = 23
    End Sub
    Private Sub MenuItem48_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem48.Click
        If showingfan = False Then
            fanform = New fan
            fanform.MdiParent = Me
            fanform.Show()
            showingfan = True
        Else
            fanform.BringToFront()
        End If
    End Sub
    Private Sub closedfan() Handles fanform.closedform
        showingfan = False
    End Sub
    Private Sub fanburn() Handles fanform.burn
        control = 23
    End Sub
    Private Sub MenuItem49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem49.Click
        If showingshift = False Then
            shiftlightform = New shiftlight
            shiftlightform.MdiParent = Me
            shiftlightform.Show()
            showingshift = True
        Else
            shiftlightform.BringToFront()
        End If
    End Sub
    Private Sub closedshift() Handles shiftlightform.closedform
        showingshift = False
    End Sub
    Private Sub shiftburn() Handles shiftlightform.burn
        control = 23
    End Sub
    Private Sub MenuItem55_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If showingidlecont = False Then
            idlecontrolform = New idlecontrol
            idlecontrolform.MdiParent = Me
            idlecontrolform.Show()
            showingidlecont = True
        Else
            idlecontrolform.BringToFront()
        End If
    End Sub
    Private Sub closedidlecont() Handles idlecontrolform.closedform
        showingidlecont = False
    End Sub
    Private Sub icburn() Handles idlecontrolform.Burn
        control = 33
    End Sub
    Private Sub MenuItem47_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If showingignidle = False Then
            ignidlecontrolform = New ignidlecontrol
            ignidlecontrolform.MdiParent = Me
            ignidlecontrolform.Show()
            showingignidle = True
        Else
            ignidlecontrolform.BringToFront()
        End If
    End Sub
    Private Sub closedignidle() Handles ignidlecontrolform.closedform
        showingignidle = False
    End Sub
    Private Sub ignicburn() Handles ignidlecontrolform.Burn
        control = 33
    End Sub
    Private Sub MenuItem56_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If showingciv = False Then
            crankingidlevalveform = New crankingidlevalve
            crankingidlevalveform.MdiParent = Me
            crankingidlevalveform.Show()
            showingciv = True
        Else
            crankingidlevalveform.BringToFront()
        End If
    End Sub
    Private Sub closedciv() Handles crankingidlevalveform.closedform
        showingciv = False
    End Sub
    Private Sub civalveburn() Handles crankingidlevalveform.Burn
        control = 33
    End Sub
    Private Sub MenuItem46_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If showingvic = False Then
            valveidlecontrolform = New valveidlecontrol
            valveidlecontrolform.MdiParent = Me
            valveidlecontrolform.Show()
            showingvic = True
        Else
            valveidlecontrolform.BringToFront()
        End If
    End Sub
    Private Sub closedvic() Handles valveidlecontrolform.closedform
        showingvic = False
    End Sub
    Private Sub pwmvalveburn() Handles valveidlecontrolform.Burn
        control = 33
    End Sub
    Private Sub MenuItem58_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If showingpfc = False Then
            pwmfuelcorrform = New pwmfuelcorr
            pwmfuelcorrform.MdiParent = Me
            pwmfuelcorrform.Show()
            showingpfc = True
        Else
            pwmfuelcorrform.BringToFront()
        End If
    End Sub
    Private Sub closedpfc() Handles pwmfuelcorrform.closedform
        showingpfc = False
    End Sub
    Private Sub pwmfuelcorrwrite() Handles pwmfuelcorrform.Write
        control = 32
    End Sub
    Private Sub pwmfuelcorrburn() Handles pwmfuelcorrform.Burn
        control = 33
    End Sub
    Private Sub MenuItem59_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If showingafr = False Then
            afrform = New afr
            afrform.MdiParent = Me
            afrform.Show()
            showingafr = True
        Else
            afrform.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' afrform has no Write or Burn handler here; only its closing is tracked.
    ''' </summary>
    Private Sub closedafr() Handles afrform.closedform
        showingafr = False
    End Sub
    ''' <summary>
    ''' The crank sensor form is tracked by showingstatic, so any rename has to match
    ''' closedcranksensor.
    ''' </summary>
    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        If showingstatic = False Then
            cranksensorsetupform = New cranksensorsetup
            cranksensorsetupform.MdiParent = Me
            cranksensorsetupform.Show()
            showingstatic = True

        Else
            cranksensorsetupform.BringToFront()
        End If
    End Sub
    Private Sub closedcranksensor() Handles cranksensorsetupform.closedform
        showingstatic = False
    End Sub
    Private Sub cranksensorsetupformburn() Handles cranksensorsetupform.burn
        control = 23
    End Sub
    Private Sub MenuItem37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If showingstaging = False Then
            injectorstagingform = New injectorstaging
            injectorstagingform.MdiParent = Me
            injectorstagingform.Show()
            showingstaging = True
        Else
            injectorstagingform.BringToFront()
        End If
    End Sub
    Private Sub closedstaging() Handles injectorstagingform.closedform
        showingstaging = False
    End Sub
    ''' <summary>
    ''' Injector staging burns use code 53, which no other form here sends.
    ''' </summary>
    Private Sub injectorstagingformburn() Handles injectorstagingform.burn
        control = 53
    End Sub
    Private Sub MenuItem31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem31.Click
        If showingloadsites = False Then
            loadsitesform = New loadsites
            loadsitesform.MdiParent = Me
            loadsitesform.Show()
            showingloadsites = True
        Else
            loadsitesform.BringToFront()
        End If
    End Sub
    Private Sub closedloadsites() Handles loadsitesform.closedform
        showingloadsites = False
    End Sub
    Private Sub loadsitesformburn() Handles loadsitesform.burn
        control = 23
    End Sub
    Private Sub MenuItem52_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem52.Click
        If showinglog = False Then
            loggingform = New logging
            loggingform.MdiParent = Me
            loggingform.Show()
            ' loggingformopened is set here and is not cleared by closedlog, so it stays True once
            ' the log form has been opened.
            loggingformopened = True
            showinglog = True
        Else
            loggingform.BringToFront()
        End If
    End Sub
    Private Sub closedlog() Handles loggingform.closedform

        ' Only showinglog is reset, which allows MenuItem52_Click to create a new logging form.
        showinglog = False

    End Sub


#End Region

End Class
