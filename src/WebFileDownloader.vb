Imports System.IO
Imports System.Net

''' <summary>
''' Downloads one file over HTTP (or from a file: URL) and raises its progress on the calling thread,
''' so the handlers may update the caller's window.
''' </summary>
Public Class WebFileDownloader
    Public Event FileDownloadSizeObtained(ByVal iFileSize As Long)
    Public Event AmountDownloadedChanged(ByVal iNewProgress As Long)
    Public Event FileDownloadComplete()
    Public Event FileDownloadFailed(ByVal ex As Exception)

    ''' <summary>
    ''' Writes the file at URL to Location. A failure, in the download or in a handler, raises
    ''' FileDownloadFailed and is not thrown.
    ''' </summary>
    Public Sub DownloadFileWithProgress(ByVal URL As String, ByVal Location As String)
        Try
            Using response As WebResponse = WebRequest.Create(URL).GetResponse(),
                  source As Stream = response.GetResponseStream(),
                  target As New FileStream(Location, FileMode.Create)
                RaiseEvent FileDownloadSizeObtained(response.ContentLength)
                Dim buffer(8191) As Byte
                Dim total As Long = 0
                Dim count As Integer = source.Read(buffer, 0, buffer.Length)
                While count > 0
                    target.Write(buffer, 0, count)
                    total += count
                    RaiseEvent AmountDownloadedChanged(total)
                    count = source.Read(buffer, 0, buffer.Length)
                End While
            End Using
            RaiseEvent FileDownloadComplete()
        Catch ex As Exception
            RaiseEvent FileDownloadFailed(ex)
        End Try
    End Sub

    ''' <summary>The byte count with thousands separators; the caller adds the unit.</summary>
    Public Shared Function FormatFileSize(ByVal Size As Long) As String
        Return Size.ToString("N0")
    End Function
End Class
