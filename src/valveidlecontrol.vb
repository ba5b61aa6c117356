' Declarations only: no menu or caller reaches this window; Form1 names these members.
Public Class valveidlecontrol
    Inherits System.Windows.Forms.Form
    Public Event Burn()
    Public Event closedform()
End Class
