Partial Class About
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Ripple1 As Task_Management.Ripple
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Ripple2 As Task_Management.Ripple
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Ripple2 = New Task_Management.Ripple
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(392, 24)
        Me.Panel1.TabIndex = 0
        '
        'Ripple2
        '
        Me.Ripple2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Ripple2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Ripple2.ForeColor = System.Drawing.Color.White
        Me.Ripple2.Name = "Ripple2"
        Me.Ripple2.Size = New System.Drawing.Size(392, 266)
        Me.Ripple2.TabIndex = 0
        '
        'About
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(392, 266)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Ripple2})
        Me.Name = "About"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About Task Management"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
