' TEMPORARY placeholder, replaced by the real window.
Public Class transientadvance
    Inherits System.Windows.Forms.Form
    Public Event Burn()
    Public Event Write()
    Public Event closedtransientadvance()
End Class
