' Declarations only: no menu or caller reaches this window; Form1 names these members.
Public Class fuel2form
    Inherits System.Windows.Forms.Form
    Public Event Burn()
    Public Event ClosedForm()
    Public Event Write()
    Public Event writef2byte()
    Public Sub copyaxissitesin()
    End Sub
End Class
