' TEMPORARY placeholder, replaced by the real window.
Public Class speedsites
    Inherits System.Windows.Forms.Form
    Public Event burn()
    Public Event changedspeedsites()
    Public Event closedform()
End Class
