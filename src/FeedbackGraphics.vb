' Declarations only: no menu or caller reaches this window; Form1 names these members.
Public Class FeedbackGraphics
    Inherits System.Windows.Forms.Form
    Public Event closedform()
End Class
