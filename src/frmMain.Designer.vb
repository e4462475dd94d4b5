Partial Class frmMain
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.UrlTextBox = New System.Windows.Forms.TextBox
        Me.DownloadProgressBar = New System.Windows.Forms.ProgressBar
        Me.DownloadButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.DownloadToTextBox = New System.Windows.Forms.TextBox
        Me.FolderBrowseDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.ProgressLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'UrlTextBox
        '
        Me.UrlTextBox.Enabled = False
        Me.UrlTextBox.Location = New System.Drawing.Point(8, 8)
        Me.UrlTextBox.Name = "UrlTextBox"
        Me.UrlTextBox.Size = New System.Drawing.Size(640, 20)
        Me.UrlTextBox.TabIndex = 0
        '
        'DownloadProgressBar
        '
        Me.DownloadProgressBar.Location = New System.Drawing.Point(8, 72)
        Me.DownloadProgressBar.Name = "DownloadProgressBar"
        Me.DownloadProgressBar.Size = New System.Drawing.Size(640, 16)
        Me.DownloadProgressBar.TabIndex = 1
        '
        'DownloadButton
        '
        Me.DownloadButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DownloadButton.Location = New System.Drawing.Point(154, 124)
        Me.DownloadButton.Name = "DownloadButton"
        Me.DownloadButton.Size = New System.Drawing.Size(72, 24)
        Me.DownloadButton.TabIndex = 3
        Me.DownloadButton.Text = "Download"
        '
        'CloseButton
        '
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CloseButton.Location = New System.Drawing.Point(464, 124)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(72, 24)
        Me.CloseButton.TabIndex = 4
        Me.CloseButton.Text = "Close"
        '
        'BrowseButton
        '
        Me.BrowseButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BrowseButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BrowseButton.Location = New System.Drawing.Point(616, 40)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Size = New System.Drawing.Size(32, 20)
        Me.BrowseButton.TabIndex = 2
        Me.BrowseButton.Text = "*"
        Me.BrowseButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'DownloadToTextBox
        '
        Me.DownloadToTextBox.Location = New System.Drawing.Point(8, 40)
        Me.DownloadToTextBox.Name = "DownloadToTextBox"
        Me.DownloadToTextBox.Size = New System.Drawing.Size(602, 20)
        Me.DownloadToTextBox.TabIndex = 1
        '
        'ProgressLabel
        '
        Me.ProgressLabel.Location = New System.Drawing.Point(8, 96)
        Me.ProgressLabel.Name = "ProgressLabel"
        Me.ProgressLabel.Size = New System.Drawing.Size(272, 16)
        Me.ProgressLabel.TabIndex = 8
        Me.ProgressLabel.Text = "Progress"
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(660, 160)
        Me.Controls.Add(Me.ProgressLabel)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.DownloadToTextBox)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.DownloadButton)
        Me.Controls.Add(Me.DownloadProgressBar)
        Me.Controls.Add(Me.UrlTextBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Updates"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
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

    Friend WithEvents ProgressLabel As System.Windows.Forms.Label
    Friend WithEvents UrlTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DownloadProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents DownloadButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents DownloadToTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FolderBrowseDialog As System.Windows.Forms.FolderBrowserDialog
#End Region

End Class
