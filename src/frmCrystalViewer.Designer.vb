Partial Class frmCrystalViewer
    Inherits Form1

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ReportViewer As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents CompanyAdapter As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents GroupAdapter As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents ActivityAdapter As System.Data.OleDb.OleDbDataAdapter
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ReportViewer = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.CompanyAdapter = New System.Data.OleDb.OleDbDataAdapter
        Me.GroupAdapter = New System.Data.OleDb.OleDbDataAdapter
        Me.ActivityAdapter = New System.Data.OleDb.OleDbDataAdapter
        Me.SuspendLayout()
        '
        'ReportViewer
        '
        Me.ReportViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportViewer.Name = "ReportViewer"
        '
        'frmCrystalViewer
        '
        Me.ClientSize = New System.Drawing.Size(640, 480)
        Me.Controls.Add(Me.ReportViewer)
        Me.Name = "frmCrystalViewer"
        Me.Text = "Report"
        Me.ResumeLayout(False)

    End Sub

End Class
