Option Strict Off
Option Explicit On 
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel4 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel5 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem27 = New System.Windows.Forms.MenuItem()
        Me.MenuItem26 = New System.Windows.Forms.MenuItem()
        Me.MenuItem75 = New System.Windows.Forms.MenuItem()
        Me.MenuItem28 = New System.Windows.Forms.MenuItem()
        Me.MenuItem25 = New System.Windows.Forms.MenuItem()
        Me.MenuItem77 = New System.Windows.Forms.MenuItem()
        Me.MenuItem78 = New System.Windows.Forms.MenuItem()
        Me.MenuItem30 = New System.Windows.Forms.MenuItem()
        Me.MenuItem68 = New System.Windows.Forms.MenuItem()
        Me.MenuItem71 = New System.Windows.Forms.MenuItem()
        Me.MenuItem67 = New System.Windows.Forms.MenuItem()
        Me.MenuItem61 = New System.Windows.Forms.MenuItem()
        Me.MenuItem70 = New System.Windows.Forms.MenuItem()
        Me.MenuItem72 = New System.Windows.Forms.MenuItem()
        Me.MenuItem14 = New System.Windows.Forms.MenuItem()
        Me.MenuItem32 = New System.Windows.Forms.MenuItem()
        Me.MenuItem16 = New System.Windows.Forms.MenuItem()
        Me.MenuItem29 = New System.Windows.Forms.MenuItem()
        Me.MenuItem31 = New System.Windows.Forms.MenuItem()
        Me.MenuItem17 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem33 = New System.Windows.Forms.MenuItem()
        Me.MenuItem53 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.MenuItem39 = New System.Windows.Forms.MenuItem()
        Me.MenuItem40 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.MenuItem48 = New System.Windows.Forms.MenuItem()
        Me.MenuItem49 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.MenuItem19 = New System.Windows.Forms.MenuItem()
        Me.MenuItem20 = New System.Windows.Forms.MenuItem()
        Me.MenuItem51 = New System.Windows.Forms.MenuItem()
        Me.MenuItem52 = New System.Windows.Forms.MenuItem()
        Me.MenuItem82 = New System.Windows.Forms.MenuItem()
        Me.MenuItem60 = New System.Windows.Forms.MenuItem()
        Me.MenuItem22 = New System.Windows.Forms.MenuItem()
        Me.MenuItem64 = New System.Windows.Forms.MenuItem()
        Me.MenuItem57 = New System.Windows.Forms.MenuItem()
        Me.MenuItem24 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem15 = New System.Windows.Forms.MenuItem()
        Me.MenuItem65 = New System.Windows.Forms.MenuItem()
        Me.MenuItem66 = New System.Windows.Forms.MenuItem()
        Me.MenuItem54 = New System.Windows.Forms.MenuItem()
        Me.ToolBar1 = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton9 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton10 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton15 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton16 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton12 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton7 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog2 = New System.Windows.Forms.SaveFileDialog()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 383)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel4, Me.StatusBarPanel5, Me.StatusBarPanel3})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(1016, 22)
        Me.StatusBar1.TabIndex = 0
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.StatusBarPanel1.Icon = CType(resources.GetObject("StatusBarPanel1.Icon"), System.Drawing.Icon)
        Me.StatusBarPanel1.Text = "Not connected to ECU"
        Me.StatusBarPanel1.Width = 580
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.StatusBarPanel2.Style = System.Windows.Forms.StatusBarPanelStyle.OwnerDraw
        Me.StatusBarPanel2.Text = "Calibration OK"
        Me.StatusBarPanel2.Width = 120
        '
        'StatusBarPanel4
        '
        Me.StatusBarPanel4.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.StatusBarPanel4.Style = System.Windows.Forms.StatusBarPanelStyle.OwnerDraw
        Me.StatusBarPanel4.Text = "Primary maps"
        '
        'StatusBarPanel5
        '
        Me.StatusBarPanel5.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.StatusBarPanel5.Style = System.Windows.Forms.StatusBarPanelStyle.OwnerDraw
        Me.StatusBarPanel5.Text = "Map mode off"
        '
        'StatusBarPanel3
        '
        Me.StatusBarPanel3.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.StatusBarPanel3.Style = System.Windows.Forms.StatusBarPanelStyle.OwnerDraw
        Me.StatusBarPanel3.Text = "Not data logging"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem25, Me.MenuItem14, Me.MenuItem33, Me.MenuItem3, Me.MenuItem13, Me.MenuItem19, Me.MenuItem22, Me.MenuItem15})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem27, Me.MenuItem26, Me.MenuItem75, Me.MenuItem28})
        Me.MenuItem1.Text = "File "
        '
        'MenuItem27
        '
        Me.MenuItem27.Index = 0
        Me.MenuItem27.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.MenuItem27.Text = "Open calibration"
        '
        'MenuItem26
        '
        Me.MenuItem26.Index = 1
        Me.MenuItem26.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.MenuItem26.Text = "Save calibration"
        '
        'MenuItem75
        '
        Me.MenuItem75.Index = 2
        Me.MenuItem75.Text = "-"
        '
        'MenuItem28
        '
        Me.MenuItem28.Index = 3
        Me.MenuItem28.Text = "Exit"
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 1
        Me.MenuItem25.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem77, Me.MenuItem78, Me.MenuItem30, Me.MenuItem68, Me.MenuItem71, Me.MenuItem67, Me.MenuItem61, Me.MenuItem70, Me.MenuItem72})
        Me.MenuItem25.Text = "View "
        '
        'MenuItem77
        '
        Me.MenuItem77.Index = 0
        Me.MenuItem77.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.MenuItem77.Text = "Mapping essentials"
        '
        'MenuItem78
        '
        Me.MenuItem78.Index = 1
        Me.MenuItem78.Text = "-"
        '
        'MenuItem30
        '
        Me.MenuItem30.Index = 2
        Me.MenuItem30.Text = "Input data"
        '
        'MenuItem68
        '
        Me.MenuItem68.Index = 3
        Me.MenuItem68.Text = "Output data"
        '
        'MenuItem71
        '
        Me.MenuItem71.Index = 4
        Me.MenuItem71.Text = "-"
        '
        'MenuItem67
        '
        Me.MenuItem67.Index = 5
        Me.MenuItem67.Text = "Input graphics"
        '
        'MenuItem61
        '
        Me.MenuItem61.Index = 6
        Me.MenuItem61.Text = "Output graphics"
        '
        'MenuItem70
        '
        Me.MenuItem70.Index = 7
        Me.MenuItem70.Text = "-"
        '
        'MenuItem72
        '
        Me.MenuItem72.Index = 8
        Me.MenuItem72.Text = "Dashboard"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 2
        Me.MenuItem14.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem32, Me.MenuItem16, Me.MenuItem29, Me.MenuItem31, Me.MenuItem17, Me.MenuItem2, Me.MenuItem8})
        Me.MenuItem14.Text = "ECU Setup "
        '
        'MenuItem32
        '
        Me.MenuItem32.Index = 0
        Me.MenuItem32.Text = "Basic setup"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 1
        Me.MenuItem16.Text = "Static timing"
        '
        'MenuItem29
        '
        Me.MenuItem29.Index = 2
        Me.MenuItem29.Text = "Speed sites"
        '
        'MenuItem31
        '
        Me.MenuItem31.Index = 3
        Me.MenuItem31.Text = "Load sites"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 4
        Me.MenuItem17.Text = "Calibrate TPS"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 5
        Me.MenuItem2.Text = "Password control"
        '
        'MenuItem33
        '
        Me.MenuItem33.Index = 3
        Me.MenuItem33.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem53})
        Me.MenuItem33.Text = "Cranking "
        '
        'MenuItem53
        '
        Me.MenuItem53.Index = 0
        Me.MenuItem53.Text = "Cranking RPM"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 4
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem11, Me.MenuItem12, Me.MenuItem39, Me.MenuItem40, Me.MenuItem5})
        Me.MenuItem3.Text = "Ignition "
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 0
        Me.MenuItem11.Shortcut = System.Windows.Forms.Shortcut.F3
        Me.MenuItem11.Text = "Primary ignition map"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 1
        Me.MenuItem12.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.MenuItem12.Text = "Secondary ignition map"
        '
        'MenuItem39
        '
        Me.MenuItem39.Index = 2
        Me.MenuItem39.Text = "Rev-limiters"
        '
        'MenuItem40
        '
        Me.MenuItem40.Index = 3
        Me.MenuItem40.Text = "Dwell setup"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 4
        Me.MenuItem5.Text = "Transient advance"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 5
        Me.MenuItem13.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem48, Me.MenuItem49, Me.MenuItem6, Me.MenuItem7})
        Me.MenuItem13.Text = "Inputs/Outputs"
        '
        'MenuItem48
        '
        Me.MenuItem48.Index = 0
        Me.MenuItem48.Text = "Output 1"
        '
        'MenuItem49
        '
        Me.MenuItem49.Index = 1
        Me.MenuItem49.Text = "Output 2"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 2
        Me.MenuItem6.Text = "Sequential gear cut"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 3
        Me.MenuItem7.Text = "Launch control"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 6
        Me.MenuItem19.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem20, Me.MenuItem51, Me.MenuItem52, Me.MenuItem82, Me.MenuItem60})
        Me.MenuItem19.Text = "Logging "
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 0
        Me.MenuItem20.Text = "Start"
        '
        'MenuItem51
        '
        Me.MenuItem51.Enabled = False
        Me.MenuItem51.Index = 1
        Me.MenuItem51.Text = "Stop"
        '
        'MenuItem52
        '
        Me.MenuItem52.Index = 2
        Me.MenuItem52.Text = "Log viewer"
        '
        'MenuItem82
        '
        Me.MenuItem82.Index = 3
        Me.MenuItem82.Text = "Export to CSV"
        '
        'MenuItem60
        '
        Me.MenuItem60.Index = 4
        Me.MenuItem60.Text = "Options"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 7
        Me.MenuItem22.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem64, Me.MenuItem57, Me.MenuItem24, Me.MenuItem4})
        Me.MenuItem22.Text = "Diagnostics "
        '
        'MenuItem64
        '
        Me.MenuItem64.Index = 0
        Me.MenuItem64.Text = "Min / max inputs"
        '
        'MenuItem57
        '
        Me.MenuItem57.Index = 1
        Me.MenuItem57.Text = "Min / max outputs"
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 2
        Me.MenuItem24.Text = "ECU data"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "Crank sensor check"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 8
        Me.MenuItem15.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem65, Me.MenuItem66, Me.MenuItem54})
        Me.MenuItem15.Text = "Help"
        '
        'MenuItem65
        '
        Me.MenuItem65.Index = 0
        Me.MenuItem65.Text = "View manual"
        '
        'MenuItem66
        '
        Me.MenuItem66.Index = 1
        Me.MenuItem66.Text = "-"
        '
        'MenuItem54
        '
        Me.MenuItem54.Index = 2
        Me.MenuItem54.Text = "About"
        '
        'ToolBar1
        '
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.ToolBarButton2, Me.ToolBarButton6, Me.ToolBarButton9, Me.ToolBarButton10, Me.ToolBarButton15, Me.ToolBarButton3, Me.ToolBarButton16, Me.ToolBarButton5, Me.ToolBarButton12, Me.ToolBarButton7, Me.ToolBarButton4})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(25, 20)
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(1016, 28)
        Me.ToolBar1.TabIndex = 1
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton1.ToolTipText = "Open settings file"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 1
        Me.ToolBarButton2.ToolTipText = "Save settings file"
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton9
        '
        Me.ToolBarButton9.ImageIndex = 6
        Me.ToolBarButton9.ToolTipText = "View ECU inputs"
        '
        'ToolBarButton10
        '
        Me.ToolBarButton10.ImageIndex = 7
        Me.ToolBarButton10.ToolTipText = "View ECU outputs"
        '
        'ToolBarButton15
        '
        Me.ToolBarButton15.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.ToolBarButton15.ToolTipText = "View ECU status"
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.ImageIndex = 2
        Me.ToolBarButton3.ToolTipText = "View dashboard"
        '
        'ToolBarButton16
        '
        Me.ToolBarButton16.ImageIndex = 12
        Me.ToolBarButton16.ToolTipText = "View mapping essentials"
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton12
        '
        Me.ToolBarButton12.ImageIndex = 9
        Me.ToolBarButton12.ToolTipText = "Start logging"
        '
        'ToolBarButton7
        '
        Me.ToolBarButton7.ImageIndex = 4
        Me.ToolBarButton7.ToolTipText = "Stop logging"
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.ImageIndex = 3
        Me.ToolBarButton4.ToolTipText = "Open log viewer"
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.InitialDirectory = "maps"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.InitialDirectory = "maps"
        '
        'SaveFileDialog2
        '
        Me.SaveFileDialog2.InitialDirectory = "logs"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 6
        Me.MenuItem8.Text = "Copy maps (pri. to sec.)"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.ClientSize = New System.Drawing.Size(1016, 405)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.StatusBar1)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.Text = "Dralatec Ignition Tuner"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

    ''' <summary>
    ''' Sets up shared state for the rest of the program: it fixes the number culture, fills
    ''' nbtable, loads image brushes and icons, opens the default windows, reads the two settings
    ''' files under path, and last starts the serialcomms thread, so everything set above is in
    ''' place before that thread runs.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim LogStream As System.IO.StreamReader
        Dim ConfigStream As System.IO.StreamReader
        Dim i As Integer
        Module1.numcyls = "000000000000000000000000000000"
        ' Under a culture whose decimal separator is a comma, the thread switches to en-US so that
        ' numbers parse and print with a point.
        If System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then
            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
            ' separatorFormat is given a point too, so text formatted through it agrees with the
            ' en-US culture now set on the thread.
            separatorFormat.NumberDecimalSeparator = "."
        End If
        ' nbtable holds 46 entries, indices 0 to 45, and the values never rise as the index grows.
        ' For example, index 0 and index 1 both hold 20, indices 30 to 32 all hold 14.4, and index
        ' 45 holds the lowest value, 10.5.
        nbtable(45) = 10.5
        nbtable(44) = 11.5
        nbtable(43) = 12.1
        nbtable(42) = 12.4
        nbtable(41) = 12.8
        nbtable(40) = 13.1
        nbtable(39) = 13.4
        nbtable(38) = 13.6
        nbtable(37) = 13.8
        nbtable(36) = 13.9
        nbtable(35) = 14.1
        nbtable(34) = 14.2
        nbtable(33) = 14.3
        nbtable(32) = 14.4
        nbtable(31) = 14.4
        nbtable(30) = 14.4
        nbtable(29) = 14.5
        nbtable(28) = 14.5
        nbtable(27) = 14.5
        nbtable(26) = 14.6
        nbtable(25) = 14.6
        nbtable(24) = 14.6
        nbtable(23) = 14.6
        nbtable(22) = 14.6
        nbtable(21) = 14.6
        nbtable(20) = 14.7
        nbtable(19) = 14.7
        nbtable(18) = 14.7
        nbtable(17) = 14.7
        nbtable(16) = 14.7
        nbtable(15) = 14.8
        nbtable(14) = 14.8
        nbtable(13) = 14.8
        nbtable(12) = 14.8
        nbtable(11) = 14.9
        nbtable(10) = 15
        nbtable(9) = 15.2
        nbtable(8) = 15.4
        nbtable(7) = 15.6
        nbtable(6) = 15.8
        nbtable(5) = 16
        nbtable(4) = 16.3
        nbtable(3) = 17
        nbtable(2) = 18
        nbtable(1) = 20
        nbtable(0) = 20

        ' These image files are read outside any Try block, so a missing or unreadable file raises
        ' out of Load before the settings files are read or the thread is started.
        loadface = New System.Drawing.TextureBrush(New Bitmap(IO.Path.Combine(path, "images", "map100face.jpg")))
        ' Password entries 0 to 5 all start at zero.
        Module1.password(0) = 0
        Module1.password(1) = 0
        Module1.password(2) = 0
        Module1.password(3) = 0
        Module1.password(4) = 0
        Module1.password(5) = 0
        throttleface = New System.Drawing.TextureBrush(New Bitmap(IO.Path.Combine(path, "images", "throttleface.jpg")))
        Module1.calchanged = False
        ' Images 13 and 15 of ImageList1 are turned into icons through a bitmap handle, and both
        ' icons are kept in Module1.
        Module1.connectedicon = System.Drawing.Icon.FromHandle(New Bitmap(ImageList1.Images.Item(13)).GetHicon)
        Module1.notconnectedicon = System.Drawing.Icon.FromHandle(New Bitmap(ImageList1.Images.Item(15)).GetHicon)

        ' The default windows open before either settings file is read.
        defaultdisplay()

        Try
            LogStream = New System.IO.StreamReader(IO.Path.Combine(path, "logsettings.cfg"))
            LogStream.ReadLine()
            ' The second line is stored as read; Option Strict Off lets the text go straight into
            ' lograte.
            Module1.lograte = LogStream.ReadLine
            ' After a skipped first line and the log rate, the next 24 lines are flags; anything
            ' other than "0", including a missing line, sets the flag to 1.
            For i = 0 To 23
                If LogStream.ReadLine = "0" Then
                    Module1.logsettings(i) = 0
                Else
                    Module1.logsettings(i) = 1
                End If
            Next i
            LogStream.Close()
        Catch
            ' Any exception inside the block ends up here, and flags that were already read keep
            ' their new values.
            MsgBox("Can't locate log settings file")
        End Try

        Try
            ConfigStream = New System.IO.StreamReader(IO.Path.Combine(path, "dralatec.cfg"))
            ConfigStream.ReadLine()
            ' The second line is a port number; the combo index is one less, so "3" selects index
            ' 2.
            comport = ConfigStream.ReadLine
            ConfigStream.Close()
            ' If the port text is not a number, or if it gives an index outside the list, this
            ' raises. The empty Catch then leaves the combo selection as it was.
            connection.ComboBox1.SelectedIndex = comport - 1
        Catch
        End Try

        ' The thread starts after the port is read; as a background thread it does not keep the
        ' process alive once the window closes.
        t = New System.Threading.Thread(AddressOf serialcomms)
        t.IsBackground = True
        t.Start()
    End Sub
    ''' <summary>
    ''' Opens three windows and then lays them out: RuntimeDisplay at (5,5), outputstextform below
    ''' it at (5,155), and RealTimeDisplay beside them at (225,5). RealTimeDisplay gets the focus
    ''' last.
    ''' </summary>
    Private Sub defaultdisplay()

        ShowDash()
        showruntimedisplay()
        showoutputstextform()
        RuntimeDisplay.Top = 5
        RuntimeDisplay.Left = 5
        outputstextform.Top = 155
        outputstextform.Left = 5
        RealTimeDisplay.Top = 5
        RealTimeDisplay.Left = 225
        RealTimeDisplay.Focus()

    End Sub

    ''' <summary>
    ''' Runs when the progress window raises closedform, so the next UpdateConnecting builds a new
    ''' window instead of reusing the closed one.
    ''' </summary>
    Private Sub closedconnecting() Handles connectingform.closedform
        showingconnectingform = False
    End Sub

    Private Sub UpdateConnecting()
        ' Only one progress window exists at a time; closedconnecting clears the flag so the next
        ' call makes a new one.
        If showingconnectingform = False Then
            connectingform = New connecting
            connectingform.MdiParent = Me
            connectingform.Show()
            showingconnectingform = True
            ' The bar starts at width 1, so the steps of 93 added later land exactly on 280.
            connectingform.Panel2.Width = 1
        Else
            connectingform.BringToFront()
        End If

    End Sub

    Private Sub UpdateConnecting2()
        ' Three steps fill the bar: 1, 94, 187, 280.
        If connectingform.Panel2.Width < 280 Then
            ' Once the width reaches 280, the check stops any further growth.
            connectingform.Panel2.Width = connectingform.Panel2.Width + 93
        End If
    End Sub

    ''' <summary>
    ''' This is the final step. It uses the same 93-pixel increment and width check as
    ''' UpdateConnecting2.
    ''' </summary>
    Private Sub UpdateConnecting3()
        If connectingform.Panel2.Width < 280 Then
            connectingform.Panel2.Width = connectingform.Panel2.Width + 93
        End If
        ' The window is closed even if the bar was not yet full.
        connectingform.Close()

    End Sub

End Class
