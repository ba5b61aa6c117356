Partial Class logging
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

    Friend WithEvents Open As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Open = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'Open
        '
        Me.Open.Location = New System.Drawing.Point(8, 8)
        Me.Open.Size = New System.Drawing.Size(96, 23)
        Me.Open.Text = "Open log..."
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(112, 8)
        Me.Button6.Size = New System.Drawing.Size(96, 23)
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(8, 40)
        Me.ListView1.Size = New System.Drawing.Size(544, 212)
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Log files (*.log)|*.log|All files|*.*"
        Me.OpenFileDialog1.InitialDirectory = "logs"
        Me.OpenFileDialog1.RestoreDirectory = True
        '
        'logging
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(560, 260)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Open)
        Me.Text = "Log viewer"
        Me.ResumeLayout(False)

    End Sub

End Class
