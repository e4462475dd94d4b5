Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Shows the report that Plugin.strReportName names, logged on with the Act! user and database. A
''' report that cannot be loaded makes the constructor throw.
''' </summary>
Public Class frmCrystalViewer
    Public MyReportDocument As New ReportDocument

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        MyReportDocument.Load(Plugin.strReportName)
        MyReportDocument.SetDatabaseLogon(Plugin.sUsername, Plugin.sPassword, Plugin.sDatabasePad, String.Empty)
        ReportViewer.ReportSource = MyReportDocument
    End Sub

End Class
