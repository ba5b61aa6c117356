Imports System.IO
Imports System.Threading

Partial Public Class Form1

    ''' <summary>
    ''' The ECU link, on the thread Form1_Load starts. While not connected it opens the port and
    ''' asks the identity; then it acts on the request code in control and polls the real-time
    ''' frame. A port that can't be opened or an ECU that stops answering shows "Not connected"
    ''' and it tries again a second later. Windows are only touched through Invoke.
    ''' </summary>
    Private Sub serialcomms()
        Do Until IsDisposed
            Try
                If stoplogging Then
                    stoplogging = False
                    loggingstatus = False
                    ui(AddressOf UpdateStatusBar)
                End If
                If Not ecuonline Then connect()
                actoncontrol()
                m_CommPort.Write(ToByte("a"))
                If m_CommPort.Read(16) < 16 Then Throw New IOException("No real-time frame")
                decodeframe(m_CommPort.Received)
                If Not ecuonline Then ui(AddressOf UpdateSBConnected)
                Thread.Sleep(50)
            Catch
                m_CommPort.Close()
                currentpage = 10
                ui(AddressOf UpdateSBDisCon)
                Thread.Sleep(1000)
            End Try
        Loop
    End Sub

    Private Sub ui(ByVal m As MethodInvoker)
        Try
            Invoke(m)
        Catch
        End Try
    End Sub

    Private Sub connect()
        m_CommPort.Open(comport)
        m_CommPort.Write(ToByte("v"))
        If m_CommPort.Read(30) < 30 Then Throw New IOException("No identity")
        numcyls = System.Text.Encoding.ASCII.GetString(m_CommPort.Received).Trim()
        ' Pages 0-2 are read at the first connection whatever was asked while the ECU was absent.
        If Not pagesread Then
            ui(AddressOf UpdateConnecting)
            readpage(0)
            ui(AddressOf UpdateConnecting2)
            readpage(1)
            ui(AddressOf UpdateConnecting2)
            readpage(2)
            ui(AddressOf UpdateConnecting3)
            pagesread = True
            If control = 99 Then control = 200
        End If
        ' A password in page2 bytes 58-63 (all 0 = none) must be typed before the link opens.
        If Not passwordmatches() Then
            ui(AddressOf showpwentry)
            While showingpasswordentry AndAlso Not IsDisposed
                Thread.Sleep(100)
            End While
            If Not passwordmatches() Then Throw New IOException("Wrong password")
        End If
    End Sub

    Private pagesread As Boolean

    Private Function passwordmatches() As Boolean
        Dim stored As IEnumerable(Of Integer) = page2.Skip(58).Take(6).Select(Function(b) CInt(b))
        Return stored.All(Function(d) d = 0) OrElse stored.SequenceEqual(password)
    End Function

    Private Sub closedpasswordentry() Handles passwordentryform.closedform
        showingpasswordentry = False
    End Sub

    Private Function pagedata(ByVal P As Integer) As Byte()
        Return New Byte()() {page0, page1, page2}(P)
    End Function

    ''' <summary>Loads flash page P into the ECU's RAM page unless it is there already.</summary>
    Private Sub selectpage(ByVal P As Integer)
        If currentpage <> P Then
            m_CommPort.Write(ToByte(Chr(65 + P)))
            If m_CommPort.Read(1) < 1 Then Throw New IOException("No answer")
            currentpage = P
        End If
    End Sub

    Private Sub readpage(ByVal P As Integer)
        selectpage(P)
        m_CommPort.Write(ToByte("r"))
        If m_CommPort.Read(256) < 256 Then Throw New IOException("Short page")
        m_CommPort.Received.CopyTo(pagedata(P), 0)
    End Sub

    ''' <summary>
    ''' Codes 2/12/22 write page 0/1/2 to the ECU's RAM, 3/13/23 burn it, 4/14/24 send the one byte
    ''' at changedbyte, 386 fetches the crank tooth times into page3.
    ''' </summary>
    Private Sub actoncontrol()
        Dim P As Integer = control \ 10
        Select Case control
            Case 2, 12, 22
                checkpage(P)
                selectpage(P)
                m_CommPort.Write(ToByte("w"))
                m_CommPort.Write(pagedata(P))
                calchanged = True
            Case 3, 13, 23
                checkpage(P)
                burnpage(Chr(65 + P), P)
                calchanged = False
                If control = 13 Then copymapsburn = 0
            Case 4, 14, 24
                checkpage(P)
                selectpage(P)
                m_CommPort.Write(New Byte() {AscW("c"), CByte(changedbyte), pagedata(P)(changedbyte)})
                calchanged = True
            Case 386
                m_CommPort.Write(ToByte("t"))
                If m_CommPort.Read(256) < 256 Then Throw New IOException("No tooth times")
                m_CommPort.Received.CopyTo(page3, 0)
                gotcranksensor = True
            Case Else
                Return
        End Select
        chkburn()
        ui(AddressOf UpdateStatusBar)
    End Sub

    ''' <summary>Keeps the frame's values in Module1 and logs them while loggingstatus.</summary>
    Private Sub decodeframe(ByVal f As Byte())
        rpm = f(0) + f(1) * 256
        loadvalue = f(2)
        throttle = f(3)
        coolant = f(4) - 40
        airtemperature = f(5) - 40
        battery = f(6) / 10
        o2volts = f(7) * 0.02
        afrvalue = nbtable(Math.Min(CInt(f(7)), 45))
        advance = f(8)
        dwell = f(9) / 10
        speedsite = f(10)
        loadsite = f(11)
        ecustatus = f(12)
        tpsraw = f(13)
        transientadv = f(14)
        syncerrors = f(15)
        If secondarymaps <> ((ecustatus And 32) <> 0) Or mapmode <> ((ecustatus And 64) <> 0) Then
            secondarymaps = (ecustatus And 32) <> 0
            mapmode = (ecustatus And 64) <> 0
            ui(AddressOf UpdateStatusBar)
        End If
        If loggingstatus Then
            Dim b(7) As String
            For i As Integer = 0 To 7
                b(i) = (ecustatus >> i) And 1
            Next
            SaveTextToFile(rpm, loadvalue, throttle, coolant, airtemperature, battery.ToString("0.0"),
                           afrvalue.ToString("0.0"), o2volts.ToString("0.00"), advance, dwell.ToString("0.0"), speedsite, loadsite,
                           b(0), b(1), b(2), b(3), b(4), b(5), b(6), b(7), tpsraw, transientadv, syncerrors, DecToBin(ecustatus))
        End If
    End Sub

End Class
