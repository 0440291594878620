<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class keypad
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.keyPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'keyPanel
        '
        Me.keyPanel.BackColor = System.Drawing.Color.Silver
        Me.keyPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.keyPanel.Location = New System.Drawing.Point(0, 0)
        Me.keyPanel.Name = "keyPanel"
        Me.keyPanel.Padding = New System.Windows.Forms.Padding(2)
        Me.keyPanel.Size = New System.Drawing.Size(448, 204)
        Me.keyPanel.TabIndex = 0
        '
        'keypad
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(448, 204)
        Me.Controls.Add(Me.keyPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "keypad"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Keypad"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents keyPanel As System.Windows.Forms.FlowLayoutPanel

End Class
