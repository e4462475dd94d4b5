Imports System.Net
Imports System.Net.Sockets

''' <summary>Serves the given files over HTTP on 127.0.0.1 and keeps the paths asked for, in order.</summary>
Public Class FileServer
    Implements IDisposable

    Public ReadOnly Url As String
    Private ReadOnly _requests As New List(Of String)
    Private ReadOnly _files As Dictionary(Of String, Byte())
    Private ReadOnly _listener As New HttpListener

    Public Sub New(ByVal files As Dictionary(Of String, Byte()))
        _files = files
        ' Binding port 0 lets the system pick a free loopback port; the probe is stopped so the
        ' HttpListener can take that same port as its prefix.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Url = "http://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port & "/"
        probe.Stop()
        _listener.Prefixes.Add(Url)
        _listener.Start()
        ' Only one accept is pending at a time; each Serve call starts the next one.
        _listener.BeginGetContext(AddressOf Serve, Nothing)
    End Sub

    Public ReadOnly Property Requests As String()
        Get
            SyncLock _requests
                Return _requests.ToArray()
            End SyncLock
        End Get
    End Property

    Private Sub Serve(ByVal result As IAsyncResult)
        Dim context As HttpListenerContext
        Try
            ' Once Dispose closes the listener, the pending accept ends in an exception here, and
            ' the chain stops without starting another.
            context = _listener.EndGetContext(result)
        Catch ex As Exception
            Return
        End Try
        _listener.BeginGetContext(AddressOf Serve, Nothing)
        Dim name As String = context.Request.Url.AbsolutePath.TrimStart("/"c)
        SyncLock _requests
            _requests.Add(name)
        End SyncLock
        Dim body() As Byte = Nothing
        If _files.TryGetValue(name, body) Then
            context.Response.ContentLength64 = body.Length
            context.Response.OutputStream.Write(body, 0, body.Length)
        Else
            ' A name with no file is still logged, and is answered 404 with no body.
            context.Response.StatusCode = 404
        End If
        context.Response.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _listener.Close()
    End Sub
End Class
