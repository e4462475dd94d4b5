<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportPicker
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.AllReportsList = New System.Windows.Forms.ListView
        Me.ContactFieldsHeader = New System.Windows.Forms.ColumnHeader
        Me.RightButton = New System.Windows.Forms.Button
        Me.LeftButton = New System.Windows.Forms.Button
        Me.AllLeftButton = New System.Windows.Forms.Button
        Me.FavoriteReportsList = New System.Windows.Forms.ListView
        Me.ContactFieldsToIncludeHeader = New System.Windows.Forms.ColumnHeader
        Me.SaveButton = New System.Windows.Forms.Button
        Me.ExitButton = New System.Windows.Forms.Button
        Me.UpButton = New System.Windows.Forms.Button
        Me.DownButton = New System.Windows.Forms.Button
        Me.ConfirmButton = New System.Windows.Forms.Button
        Me.DownloadButton = New System.Windows.Forms.Button
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'AllReportsList
        '
        Me.AllReportsList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ContactFieldsHeader})
        Me.AllReportsList.Location = New System.Drawing.Point(12, 290)
        Me.AllReportsList.MultiSelect = False
        Me.AllReportsList.Name = "lAllReports"
        Me.AllReportsList.ShowItemToolTips = True
        Me.AllReportsList.Size = New System.Drawing.Size(475, 236)
        Me.AllReportsList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.AllReportsList.TabIndex = 14
        Me.AllReportsList.UseCompatibleStateImageBehavior = False
        Me.AllReportsList.View = System.Windows.Forms.View.Details
        '
        'ContactFieldsHeader
        '
        Me.ContactFieldsHeader.Text = "Available Reports"
        Me.ContactFieldsHeader.Width = 200
        '
        'RightButton
        '
        Me.RightButton.Location = New System.Drawing.Point(135, 259)
        Me.RightButton.Name = "btnRight"
        Me.RightButton.Size = New System.Drawing.Size(70, 25)
        Me.RightButton.TabIndex = 16
        Me.RightButton.Text = "Add >>"
        Me.RightButton.UseVisualStyleBackColor = True
        '
        'LeftButton
        '
        Me.LeftButton.Location = New System.Drawing.Point(284, 259)
        Me.LeftButton.Name = "btnLeft"
        Me.LeftButton.Size = New System.Drawing.Size(70, 25)
        Me.LeftButton.TabIndex = 17
        Me.LeftButton.Text = "<< Remove"
        Me.LeftButton.UseVisualStyleBackColor = True
        '
        'AllLeftButton
        '
        Me.AllLeftButton.Location = New System.Drawing.Point(493, 210)
        Me.AllLeftButton.Name = "btnAllLeft"
        Me.AllLeftButton.Size = New System.Drawing.Size(86, 43)
        Me.AllLeftButton.TabIndex = 19
        Me.AllLeftButton.Text = "Remove All"
        Me.AllLeftButton.UseVisualStyleBackColor = True
        '
        'FavoriteReportsList
        '
        Me.FavoriteReportsList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ContactFieldsToIncludeHeader})
        Me.FavoriteReportsList.Location = New System.Drawing.Point(12, 75)
        Me.FavoriteReportsList.MultiSelect = False
        Me.FavoriteReportsList.Name = "lFavoriteReports"
        Me.FavoriteReportsList.Size = New System.Drawing.Size(475, 178)
        Me.FavoriteReportsList.TabIndex = 20
        Me.FavoriteReportsList.UseCompatibleStateImageBehavior = False
        Me.FavoriteReportsList.View = System.Windows.Forms.View.Details
        '
        'ContactFieldsToIncludeHeader
        '
        Me.ContactFieldsToIncludeHeader.Text = "Favorite Reports"
        Me.ContactFieldsToIncludeHeader.Width = 471
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(493, 161)
        Me.SaveButton.Name = "btnSave"
        Me.SaveButton.Size = New System.Drawing.Size(86, 43)
        Me.SaveButton.TabIndex = 22
        Me.SaveButton.Text = "Save"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'ExitButton
        '
        Me.ExitButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ExitButton.Location = New System.Drawing.Point(493, 466)
        Me.ExitButton.Name = "btnExit"
        Me.ExitButton.Size = New System.Drawing.Size(86, 60)
        Me.ExitButton.TabIndex = 23
        Me.ExitButton.Text = "EXIT"
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'UpButton
        '
        Me.UpButton.Location = New System.Drawing.Point(493, 99)
        Me.UpButton.Name = "btnUp"
        Me.UpButton.Size = New System.Drawing.Size(86, 25)
        Me.UpButton.TabIndex = 24
        Me.UpButton.Text = "Move Up"
        Me.UpButton.UseVisualStyleBackColor = True
        '
        'DownButton
        '
        Me.DownButton.Location = New System.Drawing.Point(493, 130)
        Me.DownButton.Name = "btnDown"
        Me.DownButton.Size = New System.Drawing.Size(86, 25)
        Me.DownButton.TabIndex = 25
        Me.DownButton.Text = "Move Down"
        Me.DownButton.UseVisualStyleBackColor = True
        '
        'ConfirmButton
        '
        Me.ConfirmButton.BackColor = System.Drawing.Color.LightGreen
        Me.ConfirmButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConfirmButton.Location = New System.Drawing.Point(493, 6)
        Me.ConfirmButton.Name = "Button1"
        Me.ConfirmButton.Size = New System.Drawing.Size(86, 60)
        Me.ConfirmButton.TabIndex = 33
        Me.ConfirmButton.Text = "RUN"
        Me.ConfirmButton.UseVisualStyleBackColor = False
        '
        'DownloadButton
        '
        Me.DownloadButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DownloadButton.Location = New System.Drawing.Point(493, 377)
        Me.DownloadButton.Name = "btnDownload"
        Me.DownloadButton.Size = New System.Drawing.Size(86, 60)
        Me.DownloadButton.TabIndex = 34
        Me.DownloadButton.Text = "Download New Reports"
        Me.DownloadButton.UseVisualStyleBackColor = True
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.BackColor = System.Drawing.SystemColors.Control
        Me.DescriptionTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DescriptionTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionTextBox.Location = New System.Drawing.Point(12, 12)
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Name = "TextBox1"
        Me.DescriptionTextBox.Size = New System.Drawing.Size(475, 43)
        Me.DescriptionTextBox.TabIndex = 36
        Me.DescriptionTextBox.Text = "Use the lists below to select reports you want to run.  All reports will run if n" & _
            "o reports are highlighted and the Run button is clicked."
        '
        'frmReportPicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(587, 539)
        Me.Controls.Add(Me.DescriptionTextBox)
        Me.Controls.Add(Me.DownloadButton)
        Me.Controls.Add(Me.ConfirmButton)
        Me.Controls.Add(Me.DownButton)
        Me.Controls.Add(Me.UpButton)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.FavoriteReportsList)
        Me.Controls.Add(Me.AllLeftButton)
        Me.Controls.Add(Me.LeftButton)
        Me.Controls.Add(Me.RightButton)
        Me.Controls.Add(Me.AllReportsList)
        Me.Name = "frmReportPicker"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pick & Run"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AllReportsList As System.Windows.Forms.ListView
    Friend WithEvents RightButton As System.Windows.Forms.Button
    Friend WithEvents LeftButton As System.Windows.Forms.Button
    Friend WithEvents AllLeftButton As System.Windows.Forms.Button
    Friend WithEvents FavoriteReportsList As System.Windows.Forms.ListView
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents UpButton As System.Windows.Forms.Button
    Friend WithEvents DownButton As System.Windows.Forms.Button
    Friend WithEvents ContactFieldsHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ContactFieldsToIncludeHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ConfirmButton As System.Windows.Forms.Button
    Friend WithEvents DownloadButton As System.Windows.Forms.Button
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
End Class
