Partial Class shiftlight
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        RaiseEvent closedform()
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents BurnButton As Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New Label()
        Me.TextBox1 = New TextBox()
        Me.BurnButton = New Button()
        Me.SuspendLayout()
        Me.Label1.AutoSize = True
        Me.Label1.Location = New Point(12, 15)
        Me.Label1.Text = "Shift rpm"
        Me.TextBox1.Location = New Point(150, 12)
        Me.BurnButton.Location = New Point(175, 44)
        Me.BurnButton.Text = "Burn"
        Me.AutoScaleBaseSize = New Size(5, 13)
        Me.ClientSize = New Size(262, 79)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.TextBox1, Me.BurnButton})
        Me.Text = "Output 2"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
