' Declarations only: no menu or caller reaches this window; Form1 names these members.
Public Class form6
    Inherits System.Windows.Forms.Form
    Public Event Burn()
    Public Event ClosedForm()
    Public Event Write()
    Public Event writeinjtimbyte()
    Public Sub copyaxissitesin()
    End Sub
    Public Sub loadtheform()
    End Sub
End Class
