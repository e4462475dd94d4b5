' Holds shared state in MyVariables: Windows special-folder paths, Act! data and install
' directories, login values and connection flags. MyDirectories fills those fields.
' LoadSpecialFolderPaths asks Environment for each folder. LoadActDirectories reads one registry
' value under the current user, derives the database folder and its subfolders from it, and ends
' by calling GetInstallPath, which reads the local-machine hive. Both loaders show errors in a
' message box and do not rethrow, so callers cannot tell a failed load except by fields that stay
' unset.
Imports System.IO
Imports Act.Framework

#Region "-----   MY VARIABLES  -----"
Public Class MyVariables
    ''' <summary>
    ''' Shared reference to the running Act! UI application, reachable from any code in the program
    ''' without passing it around.
    ''' </summary>
    Public Shared MyACTAPP As Act.UI.ActApplication
    Public Shared strApplicationData As String
    Public Shared strCommonApplicationData As String
    Public Shared strCommonProgramFiles As String
    Public Shared strCookies As String
    Public Shared strDesktop As String
    Public Shared strDesktopDirectory As String
    Public Shared strFavorites As String
    Public Shared strHistory As String
    Public Shared strInternetCache As String
    Public Shared strLocalApplicationData As String
    Public Shared strMyComputer As String
    Public Shared strMyDocuments As String
    Public Shared strMyMusic As String
    Public Shared strMyPictures As String
    Public Shared strPersonal As String
    Public Shared strProgramFiles As String
    Public Shared strPrograms As String
    Public Shared strRecent As String
    Public Shared strSendTo As String
    Public Shared strStartMenu As String
    Public Shared strStartup As String
    Public Shared strSystem As String
    Public Shared strTemplates As String

    ''' <summary>
    ''' These fields start as empty strings, while the Act! subfolder fields below start as Nothing
    ''' until LoadActDirectories assigns them.
    ''' </summary>
    Public Shared strACTDatabaseDir As String = String.Empty
    Public Shared strACTPadfileDir As String = String.Empty
    Public Shared strACTPadFile As String = String.Empty
    Public Shared strACTUsername As String = String.Empty
    Public Shared strACTPassword As String = String.Empty
    Public Shared strACTInstallPath As String = String.Empty
    Public Shared strACTAttachmentsDir As String
    Public Shared strACTBackupDir As String
    Public Shared strACTLayoutsDir As String
    Public Shared strACTQueriesDir As String
    Public Shared strACTReportsDir As String
    Public Shared strACTTemplatesDir As String
    ''' <summary>
    ''' Status flags that start False; nothing in this class sets them.
    ''' </summary>
    Public Shared blnHaveLoginInfo As Boolean = False
    Public Shared blnIsLoggedOn As Boolean = False
    Public Shared blnHaveConnection As Boolean = False
End Class

'------------------------------------------------------------------------------------------------
Public Class MyDirectories
    Friend Sub LoadSpecialFolderPaths()
        Try
            ' Each call fills one shared field in sequence, so an exception stops the remaining
            ' assignments and leaves those fields at their previous values.
            MyVariables.strApplicationData = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
            MyVariables.strCommonApplicationData = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData)
            MyVariables.strCommonProgramFiles = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonProgramFiles)
            MyVariables.strCookies = Environment.GetFolderPath(System.Environment.SpecialFolder.Cookies)
            MyVariables.strDesktop = Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)
            MyVariables.strDesktopDirectory = Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
            MyVariables.strFavorites = Environment.GetFolderPath(System.Environment.SpecialFolder.Favorites)
            MyVariables.strHistory = Environment.GetFolderPath(System.Environment.SpecialFolder.History)
            MyVariables.strInternetCache = Environment.GetFolderPath(System.Environment.SpecialFolder.InternetCache)
            MyVariables.strLocalApplicationData = Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)
            MyVariables.strMyComputer = Environment.GetFolderPath(System.Environment.SpecialFolder.MyComputer)
            ' This uses the same Personal folder as strPersonal below, so strMyDocuments and
            ' strPersonal always hold the same path.
            MyVariables.strMyDocuments = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
            MyVariables.strMyMusic = Environment.GetFolderPath(System.Environment.SpecialFolder.MyMusic)
            MyVariables.strMyPictures = Environment.GetFolderPath(System.Environment.SpecialFolder.MyPictures)
            MyVariables.strPersonal = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
            MyVariables.strProgramFiles = Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles)
            MyVariables.strPrograms = Environment.GetFolderPath(System.Environment.SpecialFolder.Programs)
            MyVariables.strRecent = Environment.GetFolderPath(System.Environment.SpecialFolder.Recent)
            MyVariables.strSendTo = Environment.GetFolderPath(System.Environment.SpecialFolder.SendTo)
            MyVariables.strStartMenu = Environment.GetFolderPath(System.Environment.SpecialFolder.StartMenu)
            MyVariables.strStartup = Environment.GetFolderPath(System.Environment.SpecialFolder.Startup)
            MyVariables.strSystem = Environment.GetFolderPath(System.Environment.SpecialFolder.System)
            MyVariables.strTemplates = Environment.GetFolderPath(System.Environment.SpecialFolder.Templates)
        Catch ex As Exception
            ' The error is shown and swallowed, so execution returns to the caller normally.
            MessageBox.Show("MyDirectories.GetWindowsDirectories has this error:" & vbCrLf & ex.ToString)
        End Try
    End Sub

    Friend Sub LoadActDirectories()
        Try
            'NOTES:
            'Also set is HKEY_LOCAL_MACHINE\SOFTWARE\symantec\Act!\GLOBAL\PADFILE
            Dim rkACTKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\symantec\Act!\GLOBAL\DATAPATH", True)
            'https://docs.microsoft.com/en-us/dotnet/visual-basic/developing-apps/programming/computer-resources/how-to-write-to-the-registry
            MyVariables.strACTDatabaseDir = CStr(rkACTKey.GetValue(""))
            'truncate and add "Act! Padfiles\"
            MyVariables.strACTDatabaseDir = Mid(MyVariables.strACTDatabaseDir, 1, Len(MyVariables.strACTDatabaseDir) - 4) & "Act! Padfiles\"

            ' Rereads the same default value so the padfile directory is derived from the
            ' untruncated path.
            MyVariables.strACTPadfileDir = rkACTKey.GetValue("")
            rkACTKey.Close()
            ' LastIndexOf is zero-based and Mid is one-based, so the length equals the count of
            ' characters before the last backslash. "C:\A\B.pad" (index 4) becomes "C:\A". A path
            ' with no backslash yields -1 and throws.
            MyVariables.strACTPadfileDir = Mid(MyVariables.strACTPadfileDir, 1, MyVariables.strACTPadfileDir.LastIndexOf("\"))
            ' strACTDatabaseDir already ends in a backslash, so each subfolder name is appended
            ' directly and also ends in one.
            MyVariables.strACTAttachmentsDir = MyVariables.strACTDatabaseDir & "Attachments\"
            MyVariables.strACTBackupDir = MyVariables.strACTDatabaseDir & "Backup\"
            MyVariables.strACTLayoutsDir = MyVariables.strACTDatabaseDir & "Layouts\"
            MyVariables.strACTQueriesDir = MyVariables.strACTDatabaseDir & "Queries\"
            MyVariables.strACTReportsDir = MyVariables.strACTDatabaseDir & "Reports\"
            MyVariables.strACTTemplatesDir = MyVariables.strACTDatabaseDir & "templates\"
            ' Runs last, so it is skipped if any earlier step throws.
            MyVariables.strACTInstallPath = GetInstallPath()
        Catch ex As Exception
            MessageBox.Show("MyDirectories.GetAppInstallationDirectories has this error:" & vbCrLf & ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Returns the "Path" value from the local-machine key. If the key is absent, or the value is
    ''' absent because of the "" default, it returns an empty string instead of Nothing. The key is
    ''' opened read-only and closed only when it was found.
    ''' </summary>
    Public Shared Function GetInstallPath() As String
        Dim key As Microsoft.Win32.RegistryKey
        key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Act!\New", False)
        Dim path As String = String.Empty
        If Not key Is Nothing Then
            path = key.GetValue("Path", "")
            key.Close()
        End If
        Return path
    End Function

    Public Shared Sub actWatchChanges()
    End Sub

End Class

#End Region
