' Stand-in for the Crystal Reports engine (a renderer, not rebuilt here): it loads nothing but the
' report file's name and the database log-on, which the viewer stand-in shows.
Imports System.IO

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Implements IDisposable

        Public ReadOnly Property FileName As String
        Public ReadOnly Property LogonUser As String
        Public ReadOnly Property LogonServer As String

        Public Sub Load(ByVal filename As String)
            If Not File.Exists(filename) Then Throw New FileNotFoundException("Load report failed.", filename)
            _FileName = filename
        End Sub

        Public Sub SetDatabaseLogon(ByVal user As String, ByVal password As String, ByVal server As String, ByVal database As String)
            _LogonUser = user
            _LogonServer = server
        End Sub

        Public Sub Close()
            _FileName = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
