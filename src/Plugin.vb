' An Act UI plugin that, after logon and a licence check, builds a Control Center menu from
' CCMenu.txt in the Act install folder and runs Crystal reports on worker threads. OnLoad
' subscribes to application events. AfterLogon reads the file's lines, parses them into MenuEntry
' records in CCMenuItems and report paths in colMenuItems, then adds one menu item per record.
' BeforeLogoff removes those items again. A leaf item or the CCE picker calls StartThread, which
' runs RunRpt on an STA thread through the instance fields MyText and PickedReport and the Shared
' strReportName.
Imports Act.UI
Imports Act.UI.Core
Imports Act.Framework
Imports System.IO
Imports System.Drawing.Image
Imports Microsoft.Win32
Imports System.Threading
Imports CrystalDecisions.Shared


#Region "Plugin class"
Public Class Plugin
    Implements Act.UI.IPlugin
    ''' <summary>
    ''' Set once in OnLoad; every menu, registry and report method below reaches Act through it.
    ''' </summary>
    Private MyActApp As Act.UI.ActApplication
    Public MyForm1 As Form1 ' Public reference to MainForm1

    ''' <summary>
    ''' Maps an X:: title to its report path. MenuLine fills it and ReadCCMenus clears it.
    ''' Collection.Add throws on a repeated key, so two X:: lines with one title stop parsing at the
    ''' second.
    ''' </summary>
    Public colMenuItems As New Collection

    Public ACTFM As Act.Framework.ActFramework

    ''' <summary>
    ''' Scratch line, written both by the read loop in ReadCCMenus and by CreateMenuArray.
    ''' </summary>
    Private strLine As String = ""
    ''' <summary>
    ''' Parsed MenuEntry records in file order; AddCCMenus walks it forward and RemoveCCMenus walks
    ''' it backward.
    ''' </summary>
    Private CCMenuItems As New ArrayList
    Private CCMenuFile As New ArrayList
    Private IsMenuLine As Boolean
    ''' <summary>
    ''' Only ever increased by MenuLine, so Order keeps counting across every read of the file.
    ''' </summary>
    Private CurrentPosition As Integer

    ''' <summary>
    ''' mnu1 and mnu2 carry the latest R:: and PR:: titles forward to the lines that follow, which
    ''' is how a line learns its parent menus.
    ''' </summary>
    Private mnu1 As String
    Private mnu2 As String
    Private mnu3 As String
    Public Shared strReportName As String
    ''' <summary>
    ''' Set at each logon from the open database file and the logged-on user.
    ''' </summary>
    Public Shared sDatabasePad As String
    Public Shared sUsername As String
    Public Shared sPassword As String
    ''' <summary>
    ''' Cleared at logoff.
    ''' </summary>
    Public Shared blnHavePassword As Boolean

    ''' <summary>
    ''' The text given to StartThread, read by RunRpt on the new thread; an empty string selects
    ''' PickedReport instead of a colMenuItems lookup.
    ''' </summary>
    Public MyText As String
    '[Note] DebugError: When DebugError is set to TRUE, you will receive actual error messages.
    '                   Please switch to FALSE when your plugin goes into production.
    Private DebugError As Boolean = False
    ''' <summary>
    ''' Holds only the most recently started report thread.
    ''' </summary>
    Dim MyThread As Thread

#Region "Startup and Shutdown items"
    'OnLoad is the first event fired. You basically use this event like the "Load" event 
    Public Sub OnLoad(ByVal App As Act.UI.ActApplication) Implements Act.UI.IPlugin.OnLoad
        Try
            MyActApp = App
            ACTFM = MyActApp.ActFramework
            AddHandler MyActApp.BeforeLogon, New EventHandler(AddressOf MyActApp_BeforeLogon)
            AddHandler MyActApp.BeforeLogoff, New EventHandler(AddressOf MyActApp_BeforeLogoff)
            AddHandler MyActApp.AfterLogon, New EventHandler(AddressOf MyActApp_AfterLogon)
            AddHandler MyActApp.AfterLogoff, New EventHandler(AddressOf MyActApp_AfterLogoff)
            AddHandler MyActApp.Shutdown, New EventHandler(AddressOf MyActApp_Shutdown)
            AddHandler MyActApp.UIClosing, New EventHandler(AddressOf MyActApp_UIClosing)
            ' Closing and Closed hooks need the application cast to a Form; if the cast fails, the
            ' Catch below skips both.
            AddHandler CType(MyActApp, Form).Closing, New System.ComponentModel.CancelEventHandler(AddressOf MyActApp_Closing)
            AddHandler CType(MyActApp, Form).Closed, New EventHandler(AddressOf MyActApp_Closed)
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub MyActApp_Closed(ByVal Sender As Object, ByVal e As EventArgs)
    End Sub
    Private Sub MyActApp_Closing(ByVal Sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

    Private Sub MyActApp_BeforeLogon(ByVal Sender As Object, ByVal e As EventArgs)
    End Sub
    Private Sub MyActApp_AfterLogoff(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub MyActApp_UIClosing(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub MyActApp_AfterLogon(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The lock handler is added on every logon and removed at logoff.
            AddHandler MyActApp.ActFramework.Database.BeforeDatabaseLock, AddressOf ACTAPP_BeforeDatabaseLock

            ' Recorded before the licence check, so they are set even when the menus are never
            ' added.
            sDatabasePad = MyActApp.PADFileToOpen.ToString()
            sUsername = ACTFM.CurrentUser.UserLogOn.ToString()

            ' The menus come only with a registered licence or the trial the user goes on with.
            Dim License As New LicenseForm
            License.ProductName = "ValdaTro"
            License.CheckStoredActivation()
            If Not License.IsRegistered Then License.ShowDialog()
            ' An unregistered user still gets the menus when the licence dialog closes with OK.
            If Not (License.IsRegistered OrElse License.DialogResult = DialogResult.OK) Then Exit Sub

            ' Adds the CCE item under URN se.ControlCenter; GetParentControlURN gives "se", so it
            ' hangs under the existing se control and the CCMenu.txt items hang under it.
            Me.AddMenuItem("se.ControlCenter", "CCE", New CommandHandler(AddressOf CCEssentials))
            ' The install path is joined to the file name with no separator added. When the
            ' registry key is missing the path is empty, so only a relative CCMenu.txt is looked
            ' for.
            If File.Exists(GetACTInstallPath() & "CCMenu.txt") Then
                Me.ReadCCMenus()
                Me.AddCCMenus()
            End If

            ACTFM = MyActApp.ActFramework

        Catch ex As Exception
            MessageBox.Show(ex.ToString())
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub MyActApp_BeforeLogoff(ByVal sender As Object, ByVal e As System.EventArgs)
        blnHavePassword = False
        ' Matches the AddHandler in AfterLogon, so each session holds one subscription.
        RemoveHandler MyActApp.ActFramework.Database.BeforeDatabaseLock, AddressOf ACTAPP_BeforeDatabaseLock
        ' The CCE item itself stays; at the next logon AddMenuItem removes and re-adds it.
        Me.RemoveCCMenus()
    End Sub
    Private Sub MyActApp_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
#End Region

#Region "Database"
    Public Sub ACTAPP_BeforeDatabaseLock(ByVal obj As Object, ByVal LockInfo As Act.Framework.Database.DatabaseLockInformation)
    End Sub
#End Region

#Region "Add menu items"
    ''' <summary>
    ''' Replaces any item with the same URN, then attaches it under the control named by the URN
    ''' minus its last segment. That parent must already be on the MenuStrip; if it is not,
    ''' ParentControl is Nothing and AddSubItem throws.
    ''' </summary>
    Public Sub AddMenuItem(ByVal urn As String, ByVal MenuText As String, ByVal Handler As CommandHandler)
        If MenuItemExists(urn) Then
            Me.RemoveMenuItem(urn)
        End If
        Dim ParentControl As CommandBarControl = MyActApp.Explorer.CommandBarCollection("MenuStrip").ControlCollection(GetParentControlURN(urn))

        ' The menu text serves as both the button's text and its name; the URN is the key used for
        ' lookup and removal.
        Dim NewCommandToPutOnMenu As New CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)
        NewCommandToPutOnMenu.DisplayStyle = CommandBarControl.ItemDisplayStyle.Text
        ' Binds the URN to the handler; RunRpt later uses the string given to StartThread as its
        ' colMenuItems key.
        MyActApp.RegisterCommand(urn, Handler, RegisterType.Application)
        ParentControl.AddSubItem(NewCommandToPutOnMenu)
    End Sub

    Public Function MenuItemExists(ByVal urn As String) As Boolean
        Return (Not (MyActApp.Explorer.CommandBarCollection("MenuStrip").ControlCollection(urn) Is Nothing))
    End Function
    Public Function GetParentControlURN(ByVal urn As String) As String
        ' Cuts at the last dot, so "se.ControlCenter.Sales.Q1" gives "se.ControlCenter.Sales". A
        ' URN with no dot makes LastIndexOf return -1 and Substring throw.
        Return urn.Substring(0, urn.LastIndexOf("."))
    End Function
#End Region


#Region "Remove"
    Public Sub RemoveMenuItem(ByVal urn As String)
        Try
            ' The command is revoked first, then the control is found and detached from its
            ' parent. Any failure is shown only when DebugError is set.
            MyActApp.RevokeCommand(urn) 'It has been asked not to do this.... ;)
            Dim ItemToRemove As CommandBarControl = MyActApp.Explorer.CommandBarCollection("MenuStrip").ControlCollection(urn)
            MyActApp.Explorer.CommandBarCollection("MenuStrip").ControlCollection(Me.GetParentControlURN(urn)).RemoveSubItem(ItemToRemove)
        Catch ex As Exception
            If DebugError Then
                MessageBox.Show("RemoveMenuItem ex.Message: " & ex.ToString)
                MessageBox.Show("RemoveMenuItem ex.Message: " & ex.Message)
            End If
        End Try
    End Sub
#End Region
    Public Sub OnUnLoad() Implements Act.UI.IPlugin.OnUnLoad
    End Sub

    Public Sub NoOp(ByVal text As String)
        ' This does not do anything yet.
    End Sub

#Region "CCM Menus"
    ''' <summary>
    ''' The whole file is read into CCMenuFile before any parsing, then CreateMenuArray turns the
    ''' lines into entries.
    ''' </summary>
    Public Sub ReadCCMenus()
        Dim myReader As StreamReader = New StreamReader(GetACTInstallPath() & "CCMenu.txt")

        Me.CCMenuFile.Clear()
        Me.colMenuItems.Clear()
        Do
            Me.strLine = myReader.ReadLine()
            If Me.strLine IsNot Nothing Then
                Me.CCMenuFile.Add(Me.strLine)
            End If
        Loop While Me.strLine IsNot Nothing
        myReader.Close()
        Me.CreateMenuArray()
    End Sub

    Public Sub AddCCMenus()
        ' Entries go in file order, so an R:: parent is added before its PR:: and X:: children.
        ' With lines "R::Sales", "PR::Monthly", "X::Q1:q1.rpt" the URNs are
        ' se.ControlCenter.Sales, se.ControlCenter.Sales.Monthly and
        ' se.ControlCenter.Sales.Monthly.Q1. Only MENU3 items start a report; the others get NoOp.
        For Each CCMenu As MenuEntry In Me.CCMenuItems
            Select Case CCMenu.Kind
                Case "MENU1"
                    If Me.MenuItemExists("se.ControlCenter." & CCMenu.Title) Then
                        Me.RemoveMenuItem("se.ControlCenter." & CCMenu.Title)
                    End If
                    Me.AddMenuItem("se.ControlCenter." & CCMenu.Title, CCMenu.Title, AddressOf NoOp)
                Case "MENU2"
                    If Me.MenuItemExists("se.ControlCenter." & CCMenu.Menu1 & "." & CCMenu.Title) Then
                        Me.RemoveMenuItem("se.ControlCenter." & CCMenu.Menu1 & "." & CCMenu.Title)
                    End If
                    Me.AddMenuItem("se.ControlCenter." & CCMenu.Menu1 & "." & CCMenu.Title, CCMenu.Title, AddressOf NoOp)
                Case "MENU3"
                    If Me.MenuItemExists("se.ControlCenter." & CCMenu.Menu1 & "." & CCMenu.Menu2 & "." & CCMenu.Title) Then
                        Me.RemoveMenuItem("se.ControlCenter." & CCMenu.Menu1 & "." & CCMenu.Menu2 & "." & CCMenu.Title)
                    End If
                    Me.AddMenuItem("se.ControlCenter." & CCMenu.Menu1 & "." & CCMenu.Menu2 & "." & CCMenu.Title, CCMenu.Title, AddressOf StartThread)
            End Select
        Next
    End Sub

    Public Sub RemoveCCMenus()
        ' Walks backward so children, which follow their parents in the list, are removed first.
        ' Each removal has its own Try, so one failure does not stop the rest.
        For i As Integer = (Me.CCMenuItems.Count - 1) To 0 Step -1
            Select Case Me.CCMenuItems(i).Kind
                Case "MENU1"
                    Try
                        If Me.MenuItemExists("se.ControlCenter." & Me.CCMenuItems(i).Title) Then
                            Me.RemoveMenuItem("se.ControlCenter." & Me.CCMenuItems(i).Title)
                        End If
                    Catch ex As Exception
                        If DebugError Then
                            MessageBox.Show(Me.CCMenuItems(i).Title)
                            MessageBox.Show("RemoveCCMenus MENU1 ex.Message: " & ex.ToString)
                            MessageBox.Show("RemoveCCMenus MENU1 ex.Message: " & ex.Message)
                        End If
                    End Try
                    Continue For
                Case "MENU2"
                    Try
                        If Me.MenuItemExists("se.ControlCenter." & Me.CCMenuItems(i).Menu1 & "." & Me.CCMenuItems(i).Title) Then
                            Me.RemoveMenuItem("se.ControlCenter." & Me.CCMenuItems(i).Menu1 & "." & Me.CCMenuItems(i).Title)
                        End If
                    Catch ex As Exception
                        If DebugError Then
                            MessageBox.Show(Me.CCMenuItems(i).Title)
                            MessageBox.Show("RemoveCCMenus MENU2 ex.Message: " & ex.ToString)
                            MessageBox.Show("RemoveCCMenus MENU2 ex.Message: " & ex.Message)
                        End If
                    End Try
                    Continue For
                Case "MENU3"
                    Try
                        If Me.MenuItemExists("se.ControlCenter." & Me.CCMenuItems(i).Menu1 & "." & Me.CCMenuItems(i).Menu2 & "." & Me.CCMenuItems(i).Title) Then
                            Me.RemoveMenuItem("se.ControlCenter." & Me.CCMenuItems(i).Menu1 & "." & Me.CCMenuItems(i).Menu2 & "." & Me.CCMenuItems(i).Title)
                        End If
                    Catch ex As Exception
                        If DebugError Then
                            MessageBox.Show(Me.CCMenuItems(i).Title)
                            MessageBox.Show("RemoveCCMenus MENU3 ex.Message: " & ex.ToString)
                            MessageBox.Show("RemoveCCMenus MENU3 ex.Message: " & ex.Message)
                        End If
                    End Try
                    Continue For
            End Select
        Next
    End Sub

    Public Sub CreateMenuArray()
        ' Lines without an R::, PR:: or X:: prefix make MenuLine return Nothing and are skipped.
        ' MenuLine runs outside the Try, so its exceptions leave this loop.
        For Each strLine1 As String In Me.CCMenuFile
            Me.strLine = strLine1
            Dim Entry As MenuEntry = MenuLine(Me.strLine)
            If Entry IsNot Nothing Then
                Try
                    Me.CCMenuItems.Add(Entry)
                Catch ex As Exception
                    If DebugError Then
                        MessageBox.Show("Dynamic menu creation failed. No menu item added.")
                        MessageBox.Show(ex.ToString)
                        MessageBox.Show(ex.Message)
                    End If
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' The prefix is tested on the trimmed line, but the Substring offsets count from the start of
    ''' the untrimmed line.
    ''' </summary>
    Private Function MenuLine(ByVal MenuFileLine As String) As MenuEntry
        Dim TitleEnd As Integer
        Dim Entry As New MenuEntry
        IsMenuLine = True
        If MenuFileLine.Trim().StartsWith("X::") Then
            Entry.Kind = "MENU3"
            Dim ReportPath As String
            ' The title ends at the first colon after "X::", so a title cannot contain a colon
            ' while the report path can. For "X::Q1:q1.rpt", TitleEnd is 5, Title is "Q1" and
            ' ReportPath is "q1.rpt". A line with no further colon gives -1 here and Substring
            ' throws.
            TitleEnd = MenuFileLine.IndexOf(":", 3)
            Entry.Title = MenuFileLine.Substring(3, TitleEnd - 3)
            ReportPath = Trim(MenuFileLine.Substring(TitleEnd + 1, MenuFileLine.Length - (TitleEnd + 1)))
            colMenuItems.Add(ReportPath, Entry.Title, Nothing, Nothing)
            mnu3 = MenuFileLine.Substring(3, TitleEnd - 3)
            Entry.Menu3 = mnu3
        ElseIf MenuFileLine.Trim().StartsWith("PR::") Then
            Entry.Kind = "MENU2"
            Entry.Title = MenuFileLine.Substring(4)
            mnu2 = MenuFileLine.Substring(4)
            ' A PR:: line starts a new submenu and drops the previous report title.
            mnu3 = String.Empty
        ElseIf MenuFileLine.Trim().StartsWith("R::") Then
            Entry.Kind = "MENU1"
            Entry.Title = MenuFileLine.Substring(3)
            mnu1 = MenuFileLine.Substring(3)
            ' An R:: line starts a new top menu, so the inherited submenu and report titles are
            ' cleared.
            mnu2 = String.Empty
            mnu3 = String.Empty
        Else
            IsMenuLine = False
        End If
        If IsMenuLine Then
            ' The carried mnu values are copied into every entry, so a MENU2 entry gets its R::
            ' parent in Menu1 and a MENU3 entry gets both ancestors.
            Entry.Order = CurrentPosition
            Entry.Menu1 = mnu1
            Entry.Menu2 = mnu2
            Entry.Menu3 = mnu3
            CurrentPosition += 1
            Return Entry
        End If

        Return Nothing
    End Function
#End Region


    ''' <summary>
    ''' The thread is STA because RunRpt shows a Windows Forms dialog on it.
    ''' </summary>
    Public Sub StartThread(ByVal Text As String)
        Try
            Dim start As ThreadStart = New ThreadStart(AddressOf RunRpt) ' enter the function name to execute
            ' create a new Thread object 
            MyThread = New Thread(start)
            MyThread.SetApartmentState(ApartmentState.STA)
            ' MyText is an instance field set before Start, so a second launch before RunRpt reads
            ' it replaces the title.
            MyText = Text
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            MessageBox.Show(ex.Message)
        End Try

        Try
            ' start executing the RunRpt() function inside the thread
            Me.MyThread.Start()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#Region "Control Center Essentials"
    Private Sub CCEssentials()
        ' The picker runs modally on the UI thread, and only its result is passed to the worker
        ' thread.
        Dim Picker As New frmReportPicker
        Picker.app = MyActApp
        Picker.ShowDialog()
        ' RunRpt reads PickedReport from the worker thread. A second launch before that read
        ' overwrites it. Only Nothing counts as cancel; an empty name still starts a thread.
        PickedReport = Picker.ReportToRun
        If PickedReport IsNot Nothing Then
            StartThread("")
        End If
    End Sub

    Private PickedReport As String = String.Empty
#End Region

    ''' <summary>
    ''' This runs on the worker thread. ShowDialog blocks that thread until the viewer closes, and
    ''' only then is the cleanup below done. Each report thread has its own Rptform. If the viewer
    ''' constructor throws, Rptform stays Nothing and each later block raises
    ''' NullReferenceException; only the last block always shows it.
    ''' </summary>
    Public Sub RunRpt()
        Dim Rptform As frmCrystalViewer = Nothing
        Try
            Dim ReportTitle As String = MyText
            ' strReportName is Shared, so every thread and Plugin instance sees the last value. It
            ' is set before the viewer is constructed.
            ' A CCMenu.txt item runs the report kept for its title; CCE runs the picker's choice.
            strReportName = If(ReportTitle = "", PickedReport, colMenuItems(ReportTitle))
            ' A title missing from colMenuItems throws at the lookup above, before the viewer is
            ' created, so Rptform stays Nothing.
            Rptform = New frmCrystalViewer
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            MessageBox.Show(ex.ToString)
        End Try

        Try
            ' The framework and the application are assigned after construction and before
            ' ShowDialog, each in its own Try.
            Rptform.MYACTFM = Me.ACTFM
        Catch ex As Exception
            If DebugError Then
                MessageBox.Show("MYACTFM: " & ex.Message)
            End If
        End Try

        Try
            Rptform.MYACTAPP = Me.MyActApp
        Catch ex As Exception
            If DebugError Then
                MessageBox.Show("MYACTAPP: " & ex.Message)
            End If
        End Try

        Try
            Rptform.ShowDialog() ' Shows the form
            ' Teardown runs only after the viewer closes: the report document first, then the
            ' viewer control and the adapters, then the form. A failing step skips the steps after
            ' it.
            Rptform.MyReportDocument.Close() ' Closes the report document
            Rptform.MyReportDocument.Dispose() ' disposes the report document object
            Rptform.MyReportDocument = Nothing
            Rptform.ReportViewer.Refresh() ' Refresh the crystal report viewer
            Rptform.ReportViewer.Dispose() ' disposes the report viewer object
            Rptform.ReportViewer = Nothing
            Rptform.CompanyAdapter.Dispose()
            Rptform.GroupAdapter.Dispose()
            Rptform.ActivityAdapter = Nothing
            Rptform.CompanyAdapter = Nothing
            Rptform.GroupAdapter = Nothing
            Rptform.Close() ' Closes the form
            Rptform.Dispose() ' Disposes the form
            Rptform = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the Path value of the act.exe App Paths key under HKLM, opened read-only. A missing
    ''' key or value gives an empty string.
    ''' </summary>
    Public Shared Function GetACTInstallPath() As String
        Dim HKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\act.exe"
        Dim RegistryValue As RegistryKey
        Dim ACTInstallPath As String = String.Empty

        RegistryValue = Registry.LocalMachine.OpenSubKey(HKey, False)

        If Not RegistryValue Is Nothing Then
            ACTInstallPath = RegistryValue.GetValue("Path", "")
            RegistryValue.Close()
        End If

        Return ACTInstallPath
    End Function

End Class
#End Region

#Region "Menu Class"
''' <summary>
''' One parsed CCMenu.txt line: Kind is MENU1, MENU2 or MENU3 for R::, PR:: or X::, Menu1 and Menu2
''' name its ancestors, and Order is its position from CurrentPosition.
''' </summary>
Class MenuEntry
    Public Order As Integer
    Public Kind As String
    Public Title As String
    Public Description As String
    Public Menu1 As String
    Public Menu2 As String
    Public Menu3 As String
End Class
#End Region
