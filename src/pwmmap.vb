' Declarations only: no menu or caller reaches this window; Form1 names these members.
Public Class pwmmap
    Inherits System.Windows.Forms.Form
    Public Event Burn()
    Public Event ClosedForm()
    Public Event Write()
    Public Event writepwmbyte()
    Public Sub copyaxissitesin()
    End Sub
End Class
