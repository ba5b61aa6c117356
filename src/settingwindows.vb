''' <summary>
''' What the setting windows' Burn and Write buttons share.
''' </summary>
Module settingwindows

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
