' Declarations only: no menu or caller reaches this window; Form1 names these members.
Public Class crankdiagnostics
    Inherits System.Windows.Forms.Form
    Public Event closedform()
    Public Event read()
End Class
