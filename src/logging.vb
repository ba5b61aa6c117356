' TEMPORARY placeholder, replaced by the real window.
Public Class logging
    Inherits System.Windows.Forms.Form
    Public Event closedform()
    Public Event startedlogging()
    Public Event stoppedlogging()
    Friend WithEvents Button6 As New System.Windows.Forms.Button
End Class
