' Declarations only: no menu or caller reaches this window; Form1 names these members.
Public Class Form8
    Inherits System.Windows.Forms.Form
    Public Event ClosedIt()
    Public Event GetTT()
End Class
