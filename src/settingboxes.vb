''' <summary>
''' What the setting windows' boxes and Burn and Write buttons share. In a row of boxes, box i holds
''' page2 byte first + i in its unit, the box's Tag being its factor (1 when not set).
''' </summary>
Module settingboxes

    ''' <summary>Adds a caption and a box per row to the window, nine rows a column.</summary>
    Public Function settingrows(ByVal f As Form, ByVal ParamArray captions() As String) As TextBox()
        Dim boxes(captions.Length - 1) As TextBox
        For i As Integer = 0 To captions.Length - 1
            Dim x As Integer = 8 + (i \ 9) * 190, y As Integer = 8 + (i Mod 9) * 26
            f.Controls.Add(New Label With {.Text = captions(i), .Location = New Point(x, y + 3), .Size = New Size(125, 16)})
            boxes(i) = New TextBox With {.Location = New Point(x + 130, y), .Width = 50}
            f.Controls.Add(boxes(i))
        Next
        Return boxes
    End Function

    ''' <summary>Rows captioned Site 1, Site 2...</summary>
    Public Function siterows(ByVal f As Form, ByVal count As Integer) As TextBox()
        Dim c(count - 1) As String
        For i As Integer = 0 To count - 1
            c(i) = "Site " & i + 1
        Next
        Return settingrows(f, c)
    End Function

    Public Sub showsettings(ByVal first As Integer, ByVal boxes() As TextBox)
        For i As Integer = 0 To boxes.Length - 1
            showsetting(boxes(i), first + i, If(boxes(i).Tag, 1))
        Next
    End Sub

    ''' <summary>Takes the boxes into page2, as the next takesettings does.</summary>
    Public Function takesettings(ByVal first As Integer, ByVal boxes() As TextBox) As Boolean
        Return takesettings(first, Array.ConvertAll(boxes, Function(x) settingbyte(x, If(x.Tag, 1))))
    End Function

    ''' <summary>
    ''' Puts the bytes (settingbyte's, one per box) into page2 from index first on and returns
    ''' True; when one of them is -1 it says so and takes none.
    ''' </summary>
    Public Function takesettings(ByVal first As Integer, ByVal ParamArray b() As Integer) As Boolean
        If Array.IndexOf(b, -1) >= 0 Then
            MsgBox("Please enter a valid number in every box.", MsgBoxStyle.Exclamation)
            Return False
        End If
        For i As Integer = 0 To b.Length - 1
            page2(first + i) = b(i)
        Next
        Return True
    End Function

End Module
