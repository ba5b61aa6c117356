Partial Class speedsites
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BurnButton As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BurnButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 250)
        Me.Label1.Size = New System.Drawing.Size(200, 16)
        Me.Label1.Text = "Speed sites in rpm"
        '
        'BurnButton
        '
        Me.BurnButton.Location = New System.Drawing.Point(318, 246)
        Me.BurnButton.Size = New System.Drawing.Size(56, 23)
        Me.BurnButton.Text = "Burn"
        '
        'speedsites
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(386, 278)
        Me.Controls.Add(Me.BurnButton)
        Me.Controls.Add(Me.Label1)
        Me.Text = "Speed sites"
        Me.ResumeLayout(False)

    End Sub

End Class
