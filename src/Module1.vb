''' <summary>
''' Globals shared by Form1, serialcomms and every window. The decoded real-time values below the
''' pages are set by serialcomms from the ECU's 16-byte frame.
''' </summary>
Module Module1
    Public numcyls As String
    Public password(5) As Integer
    Public calchanged As Boolean
    Public connectedicon As System.Drawing.Icon
    Public notconnectedicon As System.Drawing.Icon
    Public lograte As Integer
    Public logsettings(23) As Integer
    Public logout As System.IO.StreamWriter
    Public start_time As Date
    Public loggingstatus As Boolean
    Public stoplogging As Boolean
    Public secondarymaps As Boolean
    Public mapmode As Boolean
    Public ecuonline As Boolean
    Public firmwareupdating As Boolean
    Public cancelledupload As Boolean
    Public gotcranksensor As Boolean
    Public copymapsburn As Integer
    Public waitstatus As Integer
    Public loadface As System.Drawing.TextureBrush
    Public throttleface As System.Drawing.TextureBrush
    Public m_CommPort As New Rs232
    Public page0(255) As Byte
    Public page1(255) As Byte
    Public page2(255) As Byte
    Public page3(255) As Byte
    Public page4(255) As Byte
    Public page5(255) As Byte
    Public page6(255) As Byte
    Public page7(255) As Byte
    Public page8(255) As Byte
    ' Offset of the page byte that codes 4, 14 and 24 send on their own.
    Public changedbyte As Integer
    ' Real-time values: rpm, load (kPa or %), throttle %, coolant and air (deg C), battery (V),
    ' O2 sensor (V), AFR, advance (deg), dwell (ms), the speed and load site indexes, the status
    ' bits, the raw TPS ADC, transient advance (deg) and the crank sync errors.
    Public rpm As Integer
    Public loadvalue As Integer
    Public throttle As Integer
    Public coolant As Integer
    Public airtemperature As Integer
    Public battery As Double
    Public o2volts As Double
    Public afrvalue As Double
    Public advance As Integer
    Public dwell As Double
    Public speedsite As Integer
    Public loadsite As Integer
    Public ecustatus As Integer
    Public tpsraw As Integer
    Public transientadv As Integer
    Public syncerrors As Integer
End Module
