' Declarations only: no menu or caller reaches this window; Form1 names these members.
Public Class injectoropening
    Inherits System.Windows.Forms.Form
    Public Event burn()
    Public Event closedform()
    Public Event write()
End Class
