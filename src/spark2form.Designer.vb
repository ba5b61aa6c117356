Partial Class spark2form
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        RaiseEvent ClosedForm()
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents WriteButton As System.Windows.Forms.Button
    Friend WithEvents BurnButton As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.WriteButton = New System.Windows.Forms.Button()
        Me.BurnButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.RowHeadersWidth = 56
        Me.Grid.Location = New System.Drawing.Point(8, 8)
        Me.Grid.Size = New System.Drawing.Size(790, 336)
        '
        'WriteButton
        '
        Me.WriteButton.Location = New System.Drawing.Point(642, 352)
        Me.WriteButton.Text = "Write"
        '
        'BurnButton
        '
        Me.BurnButton.Location = New System.Drawing.Point(722, 352)
        Me.BurnButton.Text = "Burn"
        '
        'spark2form
        '
        Me.ClientSize = New System.Drawing.Size(806, 384)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.WriteButton)
        Me.Controls.Add(Me.BurnButton)
        Me.Text = "Secondary ignition map (degrees of advance)"
        Me.ResumeLayout(False)

    End Sub

End Class
