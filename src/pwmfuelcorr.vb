' Declarations only: no menu or caller reaches this window; Form1 names these members.
Public Class pwmfuelcorr
    Inherits System.Windows.Forms.Form
    Public Event Burn()
    Public Event Write()
    Public Event closedform()
End Class
