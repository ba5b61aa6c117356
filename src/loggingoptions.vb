' TEMPORARY placeholder, replaced by the real window.
Public Class loggingoptions
    Inherits System.Windows.Forms.Form
    Public Event closedform()
End Class
