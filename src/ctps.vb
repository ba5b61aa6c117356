' TEMPORARY placeholder, replaced by the real window.
Public Class ctps
    Inherits System.Windows.Forms.Form
    Public Event Burn()
    Public Event Write()
    Public Event closedform()
End Class
