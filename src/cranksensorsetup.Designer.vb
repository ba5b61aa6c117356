Partial Class cranksensorsetup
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

    Friend WithEvents BurnButton As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.BurnButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'BurnButton
        '
        Me.BurnButton.Location = New System.Drawing.Point(132, 112)
        Me.BurnButton.Size = New System.Drawing.Size(56, 23)
        Me.BurnButton.Text = "Burn"
        '
        'cranksensorsetup
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(196, 140)
        Me.Controls.Add(Me.BurnButton)
        Me.Text = "Static timing"
        Me.ResumeLayout(False)

    End Sub

End Class
