' Declarations only: no menu or caller reaches this window; Form1 names these members.
Public Class Form5
    Inherits System.Windows.Forms.Form
End Class
