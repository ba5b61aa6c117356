' TEMPORARY placeholder, replaced by the real window.
Public Class loadsensor
    Inherits System.Windows.Forms.Form
    Public Event burn()
    Public Event changeloadsensor()
    Public Event closedform()
End Class
