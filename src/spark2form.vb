' TEMPORARY placeholder, replaced by the real window.
Public Class spark2form
    Inherits System.Windows.Forms.Form
    Public Event Burn()
    Public Event ClosedForm()
    Public Event Write()
    Public Event writes2byte()
    Public Sub copyaxissitesin()
    End Sub
End Class
