' TEMPORARY placeholder, replaced by the real window.
Public Class InputsText
    Inherits System.Windows.Forms.Form
    Public Event closedform()
End Class
