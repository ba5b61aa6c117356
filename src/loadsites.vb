' TEMPORARY placeholder, replaced by the real window.
Public Class loadsites
    Inherits System.Windows.Forms.Form
    Public Event burn()
    Public Event changedloadsites()
    Public Event closedform()
    Public Sub copyaxissitesin()
    End Sub
End Class
