Partial Class frmSerialNumber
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
    Friend WithEvents SerialNumberLabel As System.Windows.Forms.Label
    Friend WithEvents SerialNumberBox As System.Windows.Forms.TextBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelSerialButton As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SerialNumberLabel = New System.Windows.Forms.Label
        Me.SerialNumberBox = New System.Windows.Forms.TextBox
        Me.OkButton = New System.Windows.Forms.Button
        Me.CancelSerialButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'SerialNumberLabel
        '
        Me.SerialNumberLabel.BackColor = System.Drawing.Color.White
        Me.SerialNumberLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SerialNumberLabel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SerialNumberLabel.Location = New System.Drawing.Point(56, 32)
        Me.SerialNumberLabel.Name = "lblSerialNumber"
        Me.SerialNumberLabel.Size = New System.Drawing.Size(448, 32)
        Me.SerialNumberLabel.TabIndex = 0
        Me.SerialNumberLabel.Text = "Serial Number :"
        Me.SerialNumberLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SerialNumberBox
        '
        Me.SerialNumberBox.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SerialNumberBox.Location = New System.Drawing.Point(24, 104)
        Me.SerialNumberBox.Name = "txtSerialNumber"
        Me.SerialNumberBox.Size = New System.Drawing.Size(512, 26)
        Me.SerialNumberBox.TabIndex = 1
        Me.SerialNumberBox.Text = ""
        Me.SerialNumberBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'OkButton
        '
        Me.OkButton.BackColor = System.Drawing.Color.White
        Me.OkButton.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OkButton.Location = New System.Drawing.Point(88, 160)
        Me.OkButton.Name = "btnOK"
        Me.OkButton.Size = New System.Drawing.Size(96, 48)
        Me.OkButton.TabIndex = 2
        Me.OkButton.Text = "OK"
        '
        'CancelSerialButton
        '
        Me.CancelSerialButton.BackColor = System.Drawing.Color.White
        Me.CancelSerialButton.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelSerialButton.Location = New System.Drawing.Point(376, 160)
        Me.CancelSerialButton.Name = "btnCancel"
        Me.CancelSerialButton.Size = New System.Drawing.Size(96, 48)
        Me.CancelSerialButton.TabIndex = 3
        Me.CancelSerialButton.Text = "Close"
        '
        'frmSerialNumber
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(560, 230)
        Me.Controls.Add(Me.CancelSerialButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.SerialNumberBox)
        Me.Controls.Add(Me.SerialNumberLabel)
        Me.Name = "frmSerialNumber"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Serial Number"
        Me.ResumeLayout(False)

    End Sub

End Class
