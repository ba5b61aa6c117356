' TEMPORARY placeholder, replaced by the real window.
Public Class AllOutputData
    Inherits System.Windows.Forms.Form
    Public Event closedform()
End Class
