Imports System.IO
Imports System.Threading

<CollectionDefinition("ecu")>
Public Class EcuCollection
    Implements ICollectionFixture(Of Ecu)
End Class

''' <summary>
''' One Form1, started as Main starts it, on its own UI thread, with the stand-in ECU behind COM1
''' (socat) in a fresh folder that is also the working folder. Tests drive Form1 through Invoke.
''' </summary>
Public Class Ecu
    Implements IDisposable
    Public ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "ecu" & Guid.NewGuid().ToString("N"))
    Public Form As Form1
    Public StartStatus As String
    Public StartWindows As String()
    Private socat As Process

    Public Sub New()
        Directory.CreateDirectory(Dir)
        Environment.CurrentDirectory = Dir
        SetInputs("rpm=900", "load=50", "throttle=20", "coolant=80", "air=25", "battery=13.8", "o2=0.5", "tpsraw=40", "status=0")
        Dim ready As New ManualResetEvent(False)
        Dim ui As New Thread(Sub()
                                 Form = New Form1
                                 AddHandler Form.Shown, Sub() ready.Set()
                                 Application.Run(Form)
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        ready.WaitOne(60000)
        StartStatus = OnUi(Function() Form.StatusBarPanel1.Text)
        StartWindows = OnUi(Function() Form.MdiChildren.Select(Function(f) f.GetType().Name).ToArray())
        ' A request made before the ECU answers (Copy maps): the first connection still reads the pages.
        OnUi(Sub() Form.MenuItem8.PerformClick())
        StartEcu()
        WaitUntil(Function() ecuonline, 30)
    End Sub

    Public Sub StartEcu()
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "StandInEcu.exe")
        socat = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & Path.Combine(Dir, "COM1") & " ""exec:mono " & exe & " " & Dir & """") With {.UseShellExecute = False})
        WaitUntil(Function() File.Exists(Path.Combine(Dir, "COM1")))
    End Sub

    Public Sub StopEcu()
        Process.Start("kill", socat.Id.ToString()).WaitForExit()
        socat.WaitForExit()
        WaitUntil(Function() Not File.Exists(Path.Combine(Dir, "COM1")))
    End Sub

    Public Sub SetInputs(ParamArray lines() As String)
        File.WriteAllLines(Path.Combine(Dir, "inputs.txt"), lines)
    End Sub

    Public Function WaitUntil(ByVal cond As Func(Of Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        While Not cond()
            If Now > until Then Return False
            Thread.Sleep(50)
        End While
        Return True
    End Function

    Public Function OnUi(Of T)(ByVal f As Func(Of T)) As T
        Return CType(Form.Invoke(f), T)
    End Function

    Public Sub OnUi(ByVal a As Action)
        Form.Invoke(a)
    End Sub

    ''' <summary>A private field of Form1, such as control.</summary>
    Public Property Field(ByVal name As String) As Object
        Get
            Return GetType(Form1).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Form)
        End Get
        Set(ByVal value As Object)
            GetType(Form1).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(Form, value)
        End Set
    End Property

    ''' <summary>Waits until serialcomms has acted on the pending request code.</summary>
    Public Function Done() As Boolean
        Return WaitUntil(Function() CShort(Field("control")) = 200)
    End Function

    ''' <summary>Clicks a menu item and returns the MDI child of type T it opened.</summary>
    Public Function Open(Of T As Form)(ByVal item As Func(Of Form1, MenuItem)) As T
        OnUi(Sub() item(Form).PerformClick())
        Return OnUi(Function() Form.MdiChildren.OfType(Of T)().First())
    End Function

    ''' <summary>
    ''' Call before an action that opens message boxes or file dialogs, once for each in the order
    ''' they open: a watcher waits for the dialog, types fileName into a file dialog's name box when
    ''' given, and clicks the button whose text is button. Text holds the last dialog's own strings (a message
    ''' box's text).
    ''' </summary>
    Public Sub AnswerDialog(ByVal button As String, Optional ByVal fileName As String = Nothing)
        Dim before As Thread = watcher
        watcher = New Thread(Sub()
                                 If before IsNot Nothing Then before.Join()
                                 Dim until As Date = Now.AddSeconds(20)
                                 While Now < until
                                     Try
                                         Dim d As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                         If d IsNot Nothing Then
                                             d.Invoke(Sub()
                                                          Dim all As List(Of Control) = Controls(d)
                                                          Text = String.Join(" ", d.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Where(Function(f) f.FieldType Is GetType(String)).Select(Function(f) f.GetValue(d)))
                                                          If fileName IsNot Nothing Then all.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                                                          all.OfType(Of Button)().First(Function(c) c.Text.Replace("&", "") = button).PerformClick()
                                                      End Sub)
                                             WaitUntil(Function() Not d.Visible)
                                             Return
                                         End If
                                     Catch ex As InvalidOperationException
                                     End Try
                                     Thread.Sleep(100)
                                 End While
                             End Sub)
        watcher.IsBackground = True
        watcher.Start()
    End Sub

    Private watcher As Thread
    Public Text As String

    Private Function Controls(ByVal c As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each child As Control In c.Controls
            all.Add(child)
            all.AddRange(Controls(child))
        Next
        Return all
    End Function

    Public Function Flash(ByVal page As Integer) As Byte()
        Return ReadState("flash.bin").Skip(page * 256).Take(256).ToArray()
    End Function

    ''' <summary>The RAM page's number, then its 256 bytes.</summary>
    Public Function Ram() As Byte()
        Return ReadState("ram.bin")
    End Function

    Private Function ReadState(ByVal name As String) As Byte()
        For i As Integer = 1 To 20
            Try
                Dim b As Byte() = File.ReadAllBytes(Path.Combine(Dir, name))
                ' Empty while the stand-in writes it anew.
                If b.Length > 0 Then Return b
            Catch ex As IOException
            End Try
            Thread.Sleep(50)
        Next
        Return File.ReadAllBytes(Path.Combine(Dir, name))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        StopEcu()
    End Sub
End Class
