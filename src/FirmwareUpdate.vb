' Declarations only: no menu or caller reaches this window; Form1 names these members.
Public Class FirmwareUpdate
    Inherits System.Windows.Forms.Form
    Public Event closedform()
    Public Event upload()
End Class
