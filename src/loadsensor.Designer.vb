Partial Class loadsensor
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
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents BurnButton As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.BurnButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 37)
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.Text = "Load sensor"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Items.AddRange(New Object() {"MAP sensor (100 kPa)", "Throttle position"})
        Me.ComboBox1.Location = New System.Drawing.Point(138, 34)
        Me.ComboBox1.Width = 140
        '
        'BurnButton
        '
        Me.BurnButton.Location = New System.Drawing.Point(222, 62)
        Me.BurnButton.Size = New System.Drawing.Size(56, 23)
        Me.BurnButton.Text = "Burn"
        '
        'loadsensor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(286, 92)
        Me.Controls.Add(Me.BurnButton)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label1)
        Me.Text = "Basic setup"
        Me.ResumeLayout(False)

    End Sub

End Class
