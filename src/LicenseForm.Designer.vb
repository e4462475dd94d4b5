Partial Class LicenseForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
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
    Friend WithEvents MenuBar As System.Windows.Forms.MainMenu
    Friend WithEvents FileMenu As System.Windows.Forms.MenuItem
    Friend WithEvents OptionsMenu As System.Windows.Forms.MenuItem
    Friend WithEvents PurchaseMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents QuitMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.MenuItem
    Friend WithEvents AboutMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents UpdateMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents SerialNumberLabel As System.Windows.Forms.Label
    Friend WithEvents ProductLabel As System.Windows.Forms.Label
    Friend WithEvents PurchaseOption As System.Windows.Forms.RadioButton
    Friend WithEvents RegisterOption As System.Windows.Forms.RadioButton
    Friend WithEvents TrialOption As System.Windows.Forms.RadioButton
    Friend WithEvents ContinueButton As System.Windows.Forms.Button
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents RegisterMenuItem As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.VersionLabel = New System.Windows.Forms.Label()
        Me.SerialNumberLabel = New System.Windows.Forms.Label()
        Me.MenuBar = New System.Windows.Forms.MainMenu(Me.components)
        Me.FileMenu = New System.Windows.Forms.MenuItem()
        Me.PurchaseMenuItem = New System.Windows.Forms.MenuItem()
        Me.RegisterMenuItem = New System.Windows.Forms.MenuItem()
        Me.UpdateMenuItem = New System.Windows.Forms.MenuItem()
        Me.OptionsMenu = New System.Windows.Forms.MenuItem()
        Me.QuitMenuItem = New System.Windows.Forms.MenuItem()
        Me.HelpMenu = New System.Windows.Forms.MenuItem()
        Me.AboutMenuItem = New System.Windows.Forms.MenuItem()
        Me.ContinueButton = New System.Windows.Forms.Button()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.ProductLabel = New System.Windows.Forms.Label()
        Me.PurchaseOption = New System.Windows.Forms.RadioButton()
        Me.RegisterOption = New System.Windows.Forms.RadioButton()
        Me.TrialOption = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'VersionLabel
        '
        Me.VersionLabel.Font = New System.Drawing.Font(StringLookup.qm(38705), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionLabel.Location = New System.Drawing.Point(254, 256)
        Me.VersionLabel.Name = StringLookup.qm(34314)
        Me.VersionLabel.Size = New System.Drawing.Size(100, 23)
        Me.VersionLabel.TabIndex = 1
        Me.VersionLabel.Text = StringLookup.qm(34309)
        Me.VersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SerialNumberLabel
        '
        Me.SerialNumberLabel.Font = New System.Drawing.Font(StringLookup.qm(38705), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SerialNumberLabel.Location = New System.Drawing.Point(116, 280)
        Me.SerialNumberLabel.Name = StringLookup.qm(34419)
        Me.SerialNumberLabel.Size = New System.Drawing.Size(376, 23)
        Me.SerialNumberLabel.TabIndex = 2
        Me.SerialNumberLabel.Text = StringLookup.qm(34403)
        Me.SerialNumberLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MenuBar
        '
        Me.MenuBar.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.FileMenu, Me.HelpMenu})
        '
        'FileMenu
        '
        Me.FileMenu.Index = 0
        Me.FileMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.PurchaseMenuItem, Me.RegisterMenuItem, Me.UpdateMenuItem, Me.OptionsMenu, Me.QuitMenuItem})
        Me.FileMenu.Text = StringLookup.qm(34386)
        '
        'PurchaseMenuItem
        '
        Me.PurchaseMenuItem.Index = 0
        Me.PurchaseMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlB
        Me.PurchaseMenuItem.Text = StringLookup.qm(34376)
        '
        'RegisterMenuItem
        '
        Me.RegisterMenuItem.Index = 1
        Me.RegisterMenuItem.Text = StringLookup.qm(34368)
        '
        'UpdateMenuItem
        '
        Me.UpdateMenuItem.Index = 2
        Me.UpdateMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlU
        Me.UpdateMenuItem.Text = StringLookup.qm(34489)
        Me.UpdateMenuItem.Visible = False
        '
        'OptionsMenu
        '
        Me.OptionsMenu.Index = 3
        Me.OptionsMenu.Text = StringLookup.qm(34476)
        '
        'QuitMenuItem
        '
        Me.QuitMenuItem.Index = 4
        Me.QuitMenuItem.Text = StringLookup.qm(34478)
        '
        'HelpMenu
        '
        Me.HelpMenu.Index = 1
        Me.HelpMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.AboutMenuItem})
        Me.HelpMenu.Text = StringLookup.qm(34467)
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Index = 0
        Me.AboutMenuItem.Text = StringLookup.qm(34457)
        '
        'ContinueButton
        '
        Me.ContinueButton.BackColor = System.Drawing.Color.White
        Me.ContinueButton.Font = New System.Drawing.Font(StringLookup.qm(38705), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContinueButton.Location = New System.Drawing.Point(88, 208)
        Me.ContinueButton.Name = StringLookup.qm(34451)
        Me.ContinueButton.Size = New System.Drawing.Size(96, 48)
        Me.ContinueButton.TabIndex = 3
        Me.ContinueButton.Text = StringLookup.qm(34447)
        Me.ContinueButton.UseVisualStyleBackColor = False
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.Color.White
        Me.ExitButton.Font = New System.Drawing.Font(StringLookup.qm(38705), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.Location = New System.Drawing.Point(416, 208)
        Me.ExitButton.Name = StringLookup.qm(34552)
        Me.ExitButton.Size = New System.Drawing.Size(96, 48)
        Me.ExitButton.TabIndex = 4
        Me.ExitButton.Text = StringLookup.qm(34544)
        Me.ExitButton.UseVisualStyleBackColor = False
        '
        'ProductLabel
        '
        Me.ProductLabel.BackColor = System.Drawing.Color.White
        Me.ProductLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ProductLabel.Font = New System.Drawing.Font(StringLookup.qm(38705), 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProductLabel.Location = New System.Drawing.Point(16, 16)
        Me.ProductLabel.Name = StringLookup.qm(34549)
        Me.ProductLabel.Size = New System.Drawing.Size(576, 56)
        Me.ProductLabel.TabIndex = 5
        Me.ProductLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PurchaseOption
        '
        Me.PurchaseOption.Font = New System.Drawing.Font(StringLookup.qm(38705), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PurchaseOption.Location = New System.Drawing.Point(72, 96)
        Me.PurchaseOption.Name = StringLookup.qm(34530)
        Me.PurchaseOption.Size = New System.Drawing.Size(416, 24)
        Me.PurchaseOption.TabIndex = 6
        Me.PurchaseOption.Text = StringLookup.qm(34525)
        '
        'RegisterOption
        '
        Me.RegisterOption.Font = New System.Drawing.Font(StringLookup.qm(38705), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RegisterOption.Location = New System.Drawing.Point(72, 128)
        Me.RegisterOption.Name = StringLookup.qm(34098)
        Me.RegisterOption.Size = New System.Drawing.Size(480, 24)
        Me.RegisterOption.TabIndex = 7
        Me.RegisterOption.Text = StringLookup.qm(34093)
        '
        'TrialOption
        '
        Me.TrialOption.Checked = True
        Me.TrialOption.Font = New System.Drawing.Font(StringLookup.qm(38705), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TrialOption.Location = New System.Drawing.Point(72, 160)
        Me.TrialOption.Name = StringLookup.qm(34161)
        Me.TrialOption.Size = New System.Drawing.Size(480, 24)
        Me.TrialOption.TabIndex = 8
        Me.TrialOption.TabStop = True
        Me.TrialOption.Text = StringLookup.qm(34153)
        '
        'LicenseForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(608, 321)
        Me.Controls.Add(Me.TrialOption)
        Me.Controls.Add(Me.RegisterOption)
        Me.Controls.Add(Me.PurchaseOption)
        Me.Controls.Add(Me.ProductLabel)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.ContinueButton)
        Me.Controls.Add(Me.SerialNumberLabel)
        Me.Controls.Add(Me.VersionLabel)
        Me.Menu = Me.MenuBar
        Me.Name = StringLookup.qm(34237)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub

End Class
