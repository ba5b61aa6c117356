' Declarations only: no menu or caller reaches this window; Form1 names these members.
Public Class priming
    Inherits System.Windows.Forms.Form
    Public Event Burn()
    Public Event Write()
    Public Event closedpriming()
End Class
