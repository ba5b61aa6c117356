Imports System.IO
Imports System.IO.Ports
Imports System.Threading

''' <summary>
''' The serial link behind Module1.m_CommPort. Port n is "COMn". Under Mono the port is opened as a
''' file, since Mono's SerialPort cannot open a pseudo-terminal; on Windows through SerialPort.
''' A reader thread queues what comes in; Read(count) waits up to Timeout ms for count bytes and
''' keeps them in Received.
''' </summary>
Public Class Rs232
    Public Timeout As Integer = 2000
    Public Received As Byte() = New Byte() {}
    Private s As Stream
    Private outp As Stream
    Private sp As SerialPort
    Private ReadOnly rx As New Queue(Of Byte)
    Private closed As Boolean = True

    Public Sub Open(ByVal port As Integer)
        Close()
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            s = New FileStream("COM" & port, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
            outp = New FileStream("COM" & port, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        Else
            sp = New SerialPort("COM" & port, 9600)
            sp.Open()
            s = sp.BaseStream
            outp = s
        End If
        closed = False
        Dim reader As New Thread(AddressOf ReadLoop)
        reader.IsBackground = True
        reader.Start(s)
        ' Answers still waiting in the port from before are dropped, so the link starts in step.
        Thread.Sleep(200)
        SyncLock rx
            rx.Clear()
        End SyncLock
    End Sub

    Private Sub ReadLoop(ByVal st As Object)
        Dim buf(255) As Byte
        Dim n As Integer
        Try
            Do
                n = CType(st, Stream).Read(buf, 0, buf.Length)
                If n <= 0 Then Exit Do
                SyncLock rx
                    For i As Integer = 0 To n - 1
                        rx.Enqueue(buf(i))
                    Next
                    Monitor.PulseAll(rx)
                End SyncLock
                ' A read pending when the port was closed and opened again still takes the next
                ' bytes from the pty; they are queued above for the new reader.
                If st IsNot s Then Exit Do
            Loop
        Catch
        End Try
        If st Is s Then closed = True
    End Sub

    Public Sub Write(ByVal data As Byte())
        If closed Then Throw New IOException("Port not open")
        outp.Write(data, 0, data.Length)
        outp.Flush()
    End Sub

    ''' <summary>Returns how many of count bytes came within Timeout; Received holds them.</summary>
    Public Function Read(ByVal count As Integer) As Integer
        Dim until As Date = Now.AddMilliseconds(Timeout)
        SyncLock rx
            While rx.Count < count AndAlso Not closed AndAlso Now < until
                Monitor.Wait(rx, 50)
            End While
            Received = New Byte(Math.Min(count, rx.Count) - 1) {}
            For i As Integer = 0 To Received.Length - 1
                Received(i) = rx.Dequeue()
            Next
        End SyncLock
        Return Received.Length
    End Function

    Public Sub Close()
        closed = True
        Try
            If sp IsNot Nothing Then sp.Close()
            If outp IsNot Nothing Then outp.Close()
            If s IsNot Nothing Then s.Close()
        Catch
        End Try
        s = Nothing
        outp = Nothing
        sp = Nothing
    End Sub
End Class
