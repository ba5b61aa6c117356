' TEMPORARY placeholder, replaced by the real window.
Public Class excel
    Inherits System.Windows.Forms.Form
    Public Event ClosedForm()
End Class
