<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FailureDialog
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents FailureMessage As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.FailureMessage = New System.Windows.Forms.Label
        Me.OKButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'FailureMessage
        '
        Me.FailureMessage.Location = New System.Drawing.Point(16, 16)
        Me.FailureMessage.Name = "FailureMessage"
        Me.FailureMessage.Size = New System.Drawing.Size(424, 120)
        Me.FailureMessage.TabIndex = 0
        '
        'OKButton
        '
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKButton.Location = New System.Drawing.Point(184, 144)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(88, 32)
        Me.OKButton.TabIndex = 1
        Me.OKButton.Text = "OK"
        '
        'FailureDialog
        '
        Me.AcceptButton = Me.OKButton
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(456, 192)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.FailureMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FailureDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub

End Class
