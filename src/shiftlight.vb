' TEMPORARY placeholder, replaced by the real window.
Public Class shiftlight
    Inherits System.Windows.Forms.Form
    Public Event burn()
    Public Event closedform()
End Class
