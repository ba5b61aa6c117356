' Declarations only: no menu or caller reaches this window; Form1 names these members.
Public Class Form2
    Inherits System.Windows.Forms.Form
    Public Event BurnData()
    Public Event ClosedF1()
    Public Event WriteF1()
    Public Event writef1byte()
    Public Sub copyaxissitesin()
    End Sub
End Class
