' Stand-in for the Crystal Reports viewer control (a renderer, not rebuilt here): it shows which report
' file it was given and the database log-on.
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits Control

        Private ReadOnly _label As New Label With {.Dock = DockStyle.Fill}
        Private _source As Object

        Public Sub New()
            Controls.Add(_label)
        End Sub

        Public Property ReportSource As Object
            Get
                Return _source
            End Get
            Set(ByVal value As Object)
                _source = value
                Dim report As ReportDocument = CType(value, ReportDocument)
                _label.Text = "Report: " & report.FileName & vbCrLf & "User: " & report.LogonUser & vbCrLf & "Database: " & report.LogonServer
            End Set
        End Property
    End Class

End Namespace
