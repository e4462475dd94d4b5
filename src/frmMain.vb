' Downloads lists of URLs into a local folder and shows the progress of each file. The Download
' button runs two passes in order. Each pass reads the target folder from the first line of a file
' and checks that the folder exists. If it does, the pass first downloads an optional extra list
' when that list's file is present, then works through its main list. Every list is read one line
' at a time; each URL goes into UrlTextBox and, with the folder in DownloadToTextBox, into a
' shared downloader whose events drive the progress bar and label.
Imports System.IO

Public Class frmMain
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Each list method assigns a new instance here; because the field is WithEvents, the Handles
    ''' clauses below move to the new instance on each assignment.
    ''' </summary>
    Private WithEvents _Downloader As WebFileDownloader
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
#End Region

    Private Const DefaultURL As String = ""
    Private Const DefaultDir As String = "Enter directory to download to here"


    ''' <summary>
    ''' Turns on visual styles before any window is created, then blocks in Application.Run until
    ''' the form closes.
    ''' </summary>
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        Application.DoEvents()
        Application.Run(New frmMain())
        Application.Exit()

    End Sub

#Region "Event Handlers"
    Private Sub UrlTextBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles UrlTextBox.GotFocus
        If UrlTextBox.Text = DefaultURL Then UrlTextBox.Text = String.Empty
    End Sub
    Private Sub UrlTextBox_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles UrlTextBox.LostFocus
        If UrlTextBox.Text = String.Empty Then UrlTextBox.Text = DefaultURL
    End Sub
    ''' <summary>
    ''' The folder box uses DefaultDir as a placeholder: entering the box clears it, and leaving the
    ''' box empty puts it back.
    ''' </summary>
    Private Sub DownloadToTextBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles DownloadToTextBox.GotFocus
        If DownloadToTextBox.Text = DefaultDir Then DownloadToTextBox.Text = String.Empty
    End Sub
    Private Sub DownloadToTextBox_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles DownloadToTextBox.LostFocus
        If DownloadToTextBox.Text = String.Empty Then DownloadToTextBox.Text = DefaultDir
    End Sub
    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs the first pass, then the second, then closes. The second pass runs even when the first
    ''' stops at its folder check, because Exit Sub leaves only that method. The window takes no
    ''' input meanwhile, so neither Download nor Close can run in the middle of a download.
    ''' </summary>
    Private Sub DownloadButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DownloadButton.Click
        Me.Enabled = False
        Me.DownloadFirstPass()
        DownloadSecondPass()
        Me.Enabled = True
        Me.Close()
    End Sub
    Private Sub DownloadFirstPass()
        Me.DownloadToTextBox.Text = ReadFromFile(GetBasePath() & StringLookup.qm(40164))
        ' Select Case True runs the first Case whose expression is True. If the folder exists, the
        ' optional list is downloaded first when its file is present, and then the main list
        ' below. If the folder is missing, an error box is shown and nothing is downloaded.
        Select Case True
            Case Directory.Exists(Me.DownloadToTextBox.Text)
                If File.Exists(GetBasePath() & StringLookup.qm(36649)) Then
                    DownloadOptionalList()
                End If
            Case Else
                MessageBox.Show(StringLookup.qm(35071), StringLookup.qm(36659), MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Exit Sub
        End Select


        Try
            _Downloader = New WebFileDownloader
            ' The folder is read again after the optional list, and the empty-value fallback is
            ' applied before any path is built.
            Me.DownloadToTextBox.Text = ReadFromFile(GetBasePath() & StringLookup.qm(40164))

            'if form directory textbox is empty, set to the default updates folder
            If DownloadToTextBox.Text = String.Empty Then DownloadToTextBox.Text = GetBasePath() & "\Data\Updates"

            Dim MyStreamReader As New System.IO.StreamReader(GetBasePath() & StringLookup.qm(36622))
            UrlTextBox.Text = MyStreamReader.ReadLine
            ' Setting Text to the Nothing that ReadLine returns at end of file leaves the box
            ' empty, so the loop stops at the end of the file or at the first blank line.
            While UrlTextBox.Text <> String.Empty
                _Downloader.DownloadFileWithProgress(UrlTextBox.Text, _
                    DownloadToTextBox.Text.TrimEnd("\") & getFileNameFromUrl(UrlTextBox.Text))
                UrlTextBox.Text = MyStreamReader.ReadLine
            End While
            MyStreamReader.Close()
        Catch ex As Exception
            ' Any exception, whether from opening the list or from a download, ends this list's
            ' loop, so its later URLs are not tried.
            MessageBox.Show("Exception Occured in CLICK: " & ex.Message)
        End Try

    End Sub

    Private Sub DownloadSecondPass()
        Me.DownloadToTextBox.Text = ReadFromFile(GetBasePath() & StringLookup.qm(40164))
        Select Case True
            Case Directory.Exists(Me.DownloadToTextBox.Text)
                If File.Exists(GetBasePath() & StringLookup.qm(36715)) Then
                    DownloadSecondOptionalList()
                End If
            Case Else
                MessageBox.Show(StringLookup.qm(35071), StringLookup.qm(36659), MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Exit Sub
        End Select
        ' Unlike the first pass, this pass returns quietly when its main list file is absent
        ' instead of letting the StreamReader fail into the Catch.
        If Not File.Exists(GetBasePath() & StringLookup.qm(36675)) Then Return
        Try
            _Downloader = New WebFileDownloader
            Me.DownloadToTextBox.Text = ReadFromFile(GetBasePath() & StringLookup.qm(40164))

            'if form directory textbox is empty, set to the application folder
            If DownloadToTextBox.Text = String.Empty Then DownloadToTextBox.Text = Application.StartupPath & "\Data\Updates"

            Dim MyStreamReader As New System.IO.StreamReader(GetBasePath() & StringLookup.qm(36675))
            UrlTextBox.Text = MyStreamReader.ReadLine
            While UrlTextBox.Text <> String.Empty
                _Downloader.DownloadFileWithProgress(UrlTextBox.Text, _
                    DownloadToTextBox.Text.TrimEnd("\") & getFileNameFromUrl(UrlTextBox.Text))
                UrlTextBox.Text = MyStreamReader.ReadLine
            End While
            MyStreamReader.Close()
        Catch ex As Exception
            MessageBox.Show("Exception Occured in CLICK: " & ex.Message)
        End Try

    End Sub

    Private Sub DownloadOptionalList()
        Try
            _Downloader = New WebFileDownloader
            Me.DownloadToTextBox.Text = ReadFromFile(GetBasePath() & StringLookup.qm(40164))

            'if form directory textbox is empty, set to the application folder
            If DownloadToTextBox.Text = String.Empty Then DownloadToTextBox.Text = Application.StartupPath & "\Data\Updates"

            Dim MyStreamReader As New System.IO.StreamReader(GetBasePath() & StringLookup.qm(36649))
            ' Only the first URL of the list has the suffix appended; the lines read afterwards
            ' are used as they are.
            UrlTextBox.Text = MyStreamReader.ReadLine & StringLookup.qm(36779)
            While UrlTextBox.Text <> String.Empty
                _Downloader.DownloadFileWithProgress(UrlTextBox.Text, _
                    DownloadToTextBox.Text.TrimEnd("\") & getFileNameFromUrl(UrlTextBox.Text))
                UrlTextBox.Text = MyStreamReader.ReadLine
            End While
            MyStreamReader.Close()

        Catch ex As Exception
            MessageBox.Show("Exception Occured in CLICK: " & ex.Message)
        End Try
    End Sub

    Private Sub DownloadSecondOptionalList()
        Try
            _Downloader = New WebFileDownloader
            Me.DownloadToTextBox.Text = ReadFromFile(GetBasePath() & StringLookup.qm(40164))

            'if form directory textbox is empty, set to the application folder
            If DownloadToTextBox.Text = String.Empty Then DownloadToTextBox.Text = Application.StartupPath & "\Data\Updates"

            Dim MyStreamReader As New System.IO.StreamReader(GetBasePath() & StringLookup.qm(36715))
            ' As in DownloadOptionalList, the suffix goes on the first URL only.
            UrlTextBox.Text = MyStreamReader.ReadLine & StringLookup.qm(36763)
            While UrlTextBox.Text <> String.Empty
                _Downloader.DownloadFileWithProgress(UrlTextBox.Text, _
                    DownloadToTextBox.Text.TrimEnd("\") & getFileNameFromUrl(UrlTextBox.Text))
                UrlTextBox.Text = MyStreamReader.ReadLine
            End While
            MyStreamReader.Close()

        Catch ex As Exception
            MessageBox.Show("Exception Occured in CLICK: " & ex.Message)
        End Try
    End Sub

    Private Function GetBasePath() As String
        ' Every settings and list path in this form is built on this base.
        Return Application.StartupPath & StringLookup.qm(33686)
    End Function

    ''' <summary>
    ''' Returns the file's first line, or "" when the file is empty. When the file does not exist,
    ''' it returns a folder built from the registry install directory.
    ''' </summary>
    Private Function ReadFromFile(ByVal FilePath As String) As String
        If File.Exists(FilePath) Then
            Dim MyStreamReader As New System.IO.StreamReader(FilePath)
            Dim strLine As String = MyStreamReader.ReadLine()
            MyStreamReader.Close()
            If strLine Is Nothing Then Return ""
            Return strLine
        End If
        Return GetInstallPath() & StringLookup.qm(33679) & "\Data\Updates"
    End Function

    Public Shared Function GetInstallPath() As String
        Dim key As Microsoft.Win32.RegistryKey
        Dim strPath As String = String.Empty
        Dim strKey As String
        strKey = "SOFTWARE\ValdaTro"
        ' Opens the key read-only; OpenSubKey returns Nothing when the key is absent, and the
        ' method then returns String.Empty.
        key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strKey, False)
        If Not key Is Nothing Then
            ' A missing InstallDir value yields the "" default.
            strPath = CStr(key.GetValue("InstallDir", ""))
            key.Close()
        End If
        Return strPath

    End Function

    Private Function getFileNameFromUrl(ByVal URL As String) As String
        ' With no slash the result is empty, so the destination is the folder path alone.
        ' Otherwise everything after the last slash is returned: for "a/b.zip", LastIndexOf gives
        ' 1 and the result is "\b.zip".
        If URL.IndexOf("/"c) = -1 Then Return String.Empty
        Return "\" & URL.Substring(URL.LastIndexOf("/"c) + 1)
    End Function
    Private Sub BrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        ' The download methods reload the folder box from the file before use, so a folder chosen
        ' here stays only until a download starts.
        If FolderBrowseDialog.ShowDialog(Me) <> DialogResult.Cancel Then DownloadToTextBox.Text = FolderBrowseDialog.SelectedPath
    End Sub
    Private Sub _Downloader_FileDownloadSizeObtained(ByVal Filesize As Long) Handles _Downloader.FileDownloadSizeObtained
        DownloadProgressBar.Value = 0
        ' The bar restarts at zero for each file. Convert.ToInt32 throws OverflowException for
        ' sizes above Int32.MaxValue.
        DownloadProgressBar.Maximum = Convert.ToInt32(Filesize)
    End Sub
    Private Sub _Downloader_FileDownloadComplete() Handles _Downloader.FileDownloadComplete
        ' The bar is set full on completion so it does not stop short of the end when the last
        ' progress event falls below Maximum.
        DownloadProgressBar.Value = DownloadProgressBar.Maximum
    End Sub
    Private Sub _Downloader_FileDownloadFailed(ByVal ex As System.Exception) Handles _Downloader.FileDownloadFailed
        MessageBox.Show("File Download Failed: " & ex.Message)
    End Sub
    Private Sub _Downloader_AmountDownloadedChanged(ByVal iNewProgress As Long) Handles _Downloader.AmountDownloadedChanged
        With DownloadProgressBar
            ' ProgressBar throws ArgumentOutOfRangeException if Value is set outside
            ' Minimum..Maximum, so the reported amount must not exceed the size given by
            ' FileDownloadSizeObtained.
            .Value = Convert.ToInt32(iNewProgress)
            ProgressLabel.Text = WebFileDownloader.FormatFileSize(iNewProgress) & " of " & WebFileDownloader.FormatFileSize(DownloadProgressBar.Maximum) & " Bytes downloaded"
            ' DoEvents repaints the progress; the window is disabled while it downloads, so no input
            ' reaches it.
            Application.DoEvents()
        End With
        Show()
    End Sub
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'clear the label progress
        ProgressLabel.Text = String.Empty
        'clear the form textboxes
        UrlTextBox.Text = DefaultURL
        DownloadToTextBox.Text = DefaultDir
        ' Show makes the window visible during Load, before the folder file is read.
        Show()

        'fill the download folder textbox from its settings file
        DownloadToTextBox.Text = ReadFromFile(GetBasePath() & StringLookup.qm(40164))

        'focus the browse button
        BrowseButton.Focus()
    End Sub
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("")
    End Sub
    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("")
    End Sub
#End Region

End Class
