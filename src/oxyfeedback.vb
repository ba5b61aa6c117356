' Declarations only: no menu or caller reaches this window; Form1 names these members.
Public Class oxyfeedback
    Inherits System.Windows.Forms.Form
    Public Event burn()
    Public Event closedform()
End Class
