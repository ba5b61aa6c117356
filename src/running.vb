' TEMPORARY placeholder, replaced by the real window.
Public Class running
    Inherits System.Windows.Forms.Form
    Public Event closedform()
End Class
