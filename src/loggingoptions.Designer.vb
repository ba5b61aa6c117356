Partial Class loggingoptions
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
    Friend WithEvents Rate As System.Windows.Forms.NumericUpDown
    Friend WithEvents Save As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Rate = New System.Windows.Forms.NumericUpDown()
        Me.Save = New System.Windows.Forms.Button()
        CType(Me.Rate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 140)
        Me.Label1.Size = New System.Drawing.Size(220, 16)
        Me.Label1.Text = "Log rate: a line every 2^n frames, n ="
        '
        'Rate
        '
        Me.Rate.Location = New System.Drawing.Point(232, 138)
        Me.Rate.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.Rate.Size = New System.Drawing.Size(48, 20)
        '
        'Save
        '
        Me.Save.Location = New System.Drawing.Point(440, 136)
        Me.Save.Size = New System.Drawing.Size(80, 23)
        Me.Save.Text = "Save"
        '
        'loggingoptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(528, 168)
        Me.Controls.Add(Me.Save)
        Me.Controls.Add(Me.Rate)
        Me.Controls.Add(Me.Label1)
        Me.Text = "Log options"
        CType(Me.Rate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
