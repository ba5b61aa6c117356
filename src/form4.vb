' TEMPORARY placeholder, replaced by the real window.
Public Class form4
    Inherits System.Windows.Forms.Form
    Public Event Burn()
    Public Event ClosedForm()
    Public Event Write()
    Public Event writes1byte()
    Public Sub copyaxissitesin()
    End Sub
End Class
