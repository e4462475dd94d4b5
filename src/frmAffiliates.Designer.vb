Partial Class frmAffiliates
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ' Form overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CreditLabel = New System.Windows.Forms.Label
        Me.OKButton = New System.Windows.Forms.Button
        Me.CancelActionButton = New System.Windows.Forms.Button
        Me.AffiliatesComboBox = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'CreditLabel
        '
        Me.CreditLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CreditLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CreditLabel.Location = New System.Drawing.Point(16, 16)
        Me.CreditLabel.Name = "lblCredit"
        Me.CreditLabel.Size = New System.Drawing.Size(528, 64)
        Me.CreditLabel.TabIndex = 1
        '
        'OKButton
        '
        Me.OKButton.BackColor = System.Drawing.Color.White
        Me.OKButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OKButton.Location = New System.Drawing.Point(96, 152)
        Me.OKButton.Name = "btnOK"
        Me.OKButton.Size = New System.Drawing.Size(96, 48)
        Me.OKButton.TabIndex = 3
        Me.OKButton.Text = "OK"
        '
        'CancelActionButton
        '
        Me.CancelActionButton.BackColor = System.Drawing.Color.White
        Me.CancelActionButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelActionButton.Location = New System.Drawing.Point(376, 152)
        Me.CancelActionButton.Name = "btnCancel"
        Me.CancelActionButton.Size = New System.Drawing.Size(96, 48)
        Me.CancelActionButton.TabIndex = 4
        Me.CancelActionButton.Text = "Cancel"
        '
        'AffiliatesComboBox
        '
        Me.AffiliatesComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AffiliatesComboBox.Location = New System.Drawing.Point(16, 96)
        Me.AffiliatesComboBox.Name = "cmbAffiliates"
        Me.AffiliatesComboBox.Size = New System.Drawing.Size(528, 28)
        Me.AffiliatesComboBox.TabIndex = 5
        Me.AffiliatesComboBox.Text = "Select Your Name"
        '
        'frmAffiliates
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(560, 230)
        Me.Controls.Add(Me.AffiliatesComboBox)
        Me.Controls.Add(Me.CancelActionButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.CreditLabel)
        Me.Name = "frmAffiliates"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Affiliate"
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents CreditLabel As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents CancelActionButton As System.Windows.Forms.Button
    Friend WithEvents AffiliatesComboBox As System.Windows.Forms.ComboBox
End Class
