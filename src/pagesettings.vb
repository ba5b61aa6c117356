''' <summary>
''' Shows and takes the page2 bytes that the setting windows edit, in their units: the value shown
''' is byte * factor - offset (e.g. dwell: factor 0.1 gives ms; output temperatures: offset 40).
''' </summary>
Module pagesettings

    Public Sub showsetting(ByVal box As TextBox, ByVal index As Integer, Optional ByVal factor As Double = 1, Optional ByVal offset As Double = 0)
        box.Text = (page2(index) * factor - offset).ToString()
    End Sub

    ''' <summary>
    ''' The byte the box's value gives, or -1 when it is not a number or its byte is outside 0-255.
    ''' </summary>
    Public Function settingbyte(ByVal box As TextBox, Optional ByVal factor As Double = 1, Optional ByVal offset As Double = 0) As Integer
        Dim v As Double
        If Not Double.TryParse(box.Text, v) Then Return -1
        v = Math.Round((v + offset) / factor)
        Return If(v < 0 Or v > 255, -1, CInt(v))
    End Function

End Module
