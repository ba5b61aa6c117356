Partial Class ctps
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
    Friend WithEvents SetClosed As System.Windows.Forms.Button
    Friend WithEvents SetOpen As System.Windows.Forms.Button
    Friend WithEvents WriteButton As System.Windows.Forms.Button
    Friend WithEvents BurnButton As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SetClosed = New System.Windows.Forms.Button()
        Me.SetOpen = New System.Windows.Forms.Button()
        Me.WriteButton = New System.Windows.Forms.Button()
        Me.BurnButton = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 63)
        Me.Label1.Size = New System.Drawing.Size(180, 16)
        Me.Label1.Text = "TPS raw:"
        '
        'SetClosed
        '
        Me.SetClosed.Location = New System.Drawing.Point(8, 86)
        Me.SetClosed.Size = New System.Drawing.Size(75, 23)
        Me.SetClosed.Text = "Set closed"
        '
        'SetOpen
        '
        Me.SetOpen.Location = New System.Drawing.Point(88, 86)
        Me.SetOpen.Size = New System.Drawing.Size(75, 23)
        Me.SetOpen.Text = "Set open"
        '
        'WriteButton
        '
        Me.WriteButton.Location = New System.Drawing.Point(168, 86)
        Me.WriteButton.Size = New System.Drawing.Size(75, 23)
        Me.WriteButton.Text = "Write"
        '
        'BurnButton
        '
        Me.BurnButton.Location = New System.Drawing.Point(248, 86)
        Me.BurnButton.Size = New System.Drawing.Size(75, 23)
        Me.BurnButton.Text = "Burn"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 200
        '
        'ctps
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(334, 116)
        Me.Controls.Add(Me.BurnButton)
        Me.Controls.Add(Me.WriteButton)
        Me.Controls.Add(Me.SetOpen)
        Me.Controls.Add(Me.SetClosed)
        Me.Controls.Add(Me.Label1)
        Me.Text = "Calibrate TPS"
        Me.ResumeLayout(False)

    End Sub

End Class
