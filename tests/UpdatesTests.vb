''' <summary>
''' The Updates program, started as its Main starts it, with its settings and list files written
''' beside its start-up folder and a local HTTP server holding the files.
''' </summary>
Public Class UpdatesTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own folder under the temp path, which Dispose deletes with everything in
    ''' it.
    ''' </summary>
    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly _written As New List(Of String)
    ''' <summary>
    ''' The 5000 bytes all have the value 65, while the 20000 bytes of _b cycle through 0 to 250, so
    ''' a shifted or truncated copy of b.bin will not compare equal.
    ''' </summary>
    Private ReadOnly _a() As Byte = Enumerable.Repeat(CByte(65), 5000).ToArray()
    Private ReadOnly _b() As Byte = Enumerable.Range(0, 20000).Select(Function(i) CByte(i Mod 251)).ToArray()
    Private ReadOnly _server As FileServer
    Private _window As frmMain

    Public Sub New()
        Directory.CreateDirectory(_folder)
        ' Only these names are served, so a request for any other name, such as gone.txt, fails
        ' with 404.
        _server = New FileServer(New Dictionary(Of String, Byte()) From {{"a.txt", _a}, {"b.bin", _b}, {"x36779", _a}, {"y", _a}, {"z36763", _a}, {"w", _a}})
        Write(40164, _folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _server.Dispose()
        ' These files sit beside the start-up folder rather than in _folder, so each one is
        ' deleted separately.
        _written.ForEach(AddressOf File.Delete)
        Directory.Delete(_folder, True)
    End Sub

    ''' <summary>Writes the program's file for this StringLookup key.</summary>
    Private Sub Write(ByVal key As Integer, ParamArray lines() As String)
        ' The key is appended to the path with no separator, so key 36622 gives StartupPath &
        ' "3368636622". Writing the same key twice overwrites the earlier file.
        Dim name As String = Application.StartupPath & "33686" & key
        File.WriteAllLines(name, lines)
        _written.Add(name)
    End Sub

    ''' <summary>Starts the program and clicks Download; the messages it showed come back.</summary>
    Private Function Download() As List(Of String)
        Dim ui As New Ui
        ui.On(Of frmMain)(Sub(f)
                              ' The window is kept so tests can inspect its controls after Run has
                              ' returned.
                              _window = f
                              f.DownloadButton.PerformClick()
                          End Sub)
        ui.Run(AddressOf frmMain.Main)
        Return ui.Messages
    End Function

    <Fact>
    Public Sub Download_puts_each_listed_file_in_the_folder_with_progress_then_closes()
        Write(36622, _server.Url & "a.txt", _server.Url & "b.bin")

        Assert.Empty(Download())

        Assert.Equal(_a, File.ReadAllBytes(Path.Combine(_folder, "a.txt")))
        Assert.Equal(_b, File.ReadAllBytes(Path.Combine(_folder, "b.bin")))
        ' The label and bar show 20,000, the size of b.bin, the last file fetched, rather than the
        ' 25,000-byte total.
        Assert.Equal("20,000 of 20,000 Bytes downloaded", _window.ProgressLabel.Text)
        Assert.Equal(20000, _window.DownloadProgressBar.Value)
        Assert.True(_window.IsDisposed)
    End Sub

    <Fact>
    Public Sub Download_and_Close_clicked_during_a_download_do_not_break_in()
        Write(36622, _server.Url & "a.txt", _server.Url & "b.bin")
        Dim ui As New Ui
        ui.On(Of frmMain)(Sub(f)
                              ' These queued clicks run only when the form's thread next handles
                              ' messages, after the direct click below has started its download.
                              f.BeginInvoke(New MethodInvoker(AddressOf f.DownloadButton.PerformClick))
                              f.BeginInvoke(New MethodInvoker(AddressOf f.CloseButton.PerformClick))
                              f.DownloadButton.PerformClick()
                          End Sub)

        ui.Run(AddressOf frmMain.Main)

        Assert.Empty(ui.Messages)
        ' Each file must be requested exactly once, and b.bin must arrive whole.
        Assert.Equal({"a.txt", "b.bin"}, _server.Requests)
        Assert.Equal(_b, File.ReadAllBytes(Path.Combine(_folder, "b.bin")))
    End Sub

    <Fact>
    Public Sub A_blank_line_ends_the_list()
        Write(36622, _server.Url & "a.txt", "", _server.Url & "b.bin")

        Assert.Empty(Download())

        ' b.bin comes after the blank line, so it is never requested.
        Assert.Equal({"a.txt"}, _server.Requests)
    End Sub

    <Fact>
    Public Sub A_missing_folder_shows_its_message_and_fetches_nothing()
        ' The folder path is overwritten with a subfolder that is never created.
        Write(40164, Path.Combine(_folder, "none"))
        Write(36622, _server.Url & "a.txt")

        Dim messages As List(Of String) = Download()

        Assert.NotEmpty(messages)
        Assert.All(messages, Sub(m) Assert.Equal("35071", m))
        Assert.Empty(_server.Requests)
        Assert.True(_window.IsDisposed)
    End Sub

    <Fact>
    Public Sub A_failed_file_is_reported_and_the_next_still_comes()
        Write(36622, _server.Url & "gone.txt", _server.Url & "a.txt")

        ' Exactly one message box may show, and it comes from gone.txt.
        Dim message As String = Assert.Single(Download())

        Assert.StartsWith("File Download Failed: ", message)
        Assert.Contains("404", message)
        Assert.False(File.Exists(Path.Combine(_folder, "gone.txt")))
        Assert.Equal(_a, File.ReadAllBytes(Path.Combine(_folder, "a.txt")))
    End Sub

    <Fact>
    Public Sub Each_pass_runs_its_optional_list_first_with_the_first_line_suffixed()
        Write(36649, _server.Url & "x", _server.Url & "y")
        Write(36622, _server.Url & "a.txt")
        Write(36715, _server.Url & "z", _server.Url & "w")
        Write(36675, _server.Url & "b.bin")

        Assert.Empty(Download())

        ' Lists 36649 and 36715 are fetched before 36622 and 36675. Their first lines are
        ' requested with a suffix added, as x36779 and z36763, and those names are served.
        Assert.Equal({"x36779", "y", "a.txt", "z36763", "w", "b.bin"}, _server.Requests)
    End Sub
End Class
