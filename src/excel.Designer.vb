Partial Class excel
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Export As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Export = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(384, 32)
        Me.Label1.Text = "Choose a log; its .csv is written beside it."
        '
        'Export
        '
        Me.Export.Location = New System.Drawing.Point(8, 48)
        Me.Export.Size = New System.Drawing.Size(96, 23)
        Me.Export.Text = "Choose log..."
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Log files (*.log)|*.log|All files|*.*"
        Me.OpenFileDialog1.InitialDirectory = "logs"
        Me.OpenFileDialog1.RestoreDirectory = True
        '
        'excel
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(400, 80)
        Me.Controls.Add(Me.Export)
        Me.Controls.Add(Me.Label1)
        Me.Text = "Export to CSV"
        Me.ResumeLayout(False)

    End Sub

End Class
