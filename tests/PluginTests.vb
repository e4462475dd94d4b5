Imports System.Threading
Imports Microsoft.Win32

''' <summary>
''' The plug-in as the Act! stand-in drives it: log-on, the CCE menu and its picker, the report viewer
''' and the CCMenu.txt menus, on reports and files made here.
''' </summary>
Public Class PluginTests
    Implements IDisposable

    ''' <summary>
    ''' This is the favourites file the picker saves and reads; the constructor and Dispose both
    ''' delete it, so favourites never carry from one test to another.
    ''' </summary>
    Private Const Picks As String = "\reportPicks.crpt"
    ''' <summary>
    ''' A fresh random folder for each test instance holds the reports and CCMenu.txt; Dispose
    ''' deletes it with all its contents.
    ''' </summary>
    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' The plug-in's rules file sits next to the program; the constructor writes the reports folder
    ''' into it as its whole text.
    ''' </summary>
    Private ReadOnly _rules As String = Path.Combine(Application.StartupPath, "rulestxt.xml")
    ''' <summary>
    ''' Kept so Dispose can restore the working directory, which the constructor points at the
    ''' folder where CCMenu.txt is read.
    ''' </summary>
    Private ReadOnly _directory As String = Environment.CurrentDirectory

    Public Sub New()
        Directory.CreateDirectory(_folder)
        For Each name As String In {"Sales", "Contacts", "Calls"}
            ' Each report file holds only its own name; the Crystal stub checks only that the file
            ' exists.
            File.WriteAllText(Report(name), name)
        Next
        File.WriteAllText(_rules, _folder)
        ' The two X lines hang under the PR entry "Weekly", which hangs under the R entry
        ' "Reports"; the line without "::" is passed over, as the first test's menu texts show.
        File.WriteAllLines(Path.Combine(_folder, "CCMenu.txt"), {"R::Reports", "PR::Weekly", "X::Weekly Sales:" & Report("Sales"), "not a menu line", "X::Calls:" & Report("Calls")})
        Environment.CurrentDirectory = _folder
        File.Delete(Picks)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = _directory
        File.Delete(_rules)
        File.Delete(Picks)
        Directory.Delete(_folder, True)
    End Sub

    Private Function Report(ByVal name As String) As String
        ' Report("Sales") gives Sales.rpt inside the folder, the same string that the picker lists
        ' and that CCMenu.txt holds.
        Return Path.Combine(_folder, name & ".rpt")
    End Function

    Private Shared Function Texts(ByVal list As ListView) As String()
        Return list.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
    End Function

    Private Shared Function Texts(ByVal item As ToolStripMenuItem) As String()
        Return item.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Text).ToArray()
    End Function

    ''' <summary>Selects the item with this text, and it alone.</summary>
    Private Shared Sub Pick(ByVal list As ListView, ByVal text As String)
        list.SelectedItems.Clear()
        ' Single throws when no item or more than one item has the text, so a wrong name fails the
        ' test here.
        list.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = text).Selected = True
    End Sub

    <Fact>
    Public Sub Log_on_adds_CCE_and_the_CCMenu_menus_and_log_off_removes_those_menus()
        Dim ui As Ui = Host.LogOn(New Ui().On(Of LicenseForm)(Host.Trial),
            Sub(host)
                Assert.Equal("CCE", host.Item("se.ControlCenter").Text)
                ' CCE holds only the R entry; each level below it is reached by its parent's urn
                ' plus "." and its title.
                Assert.Equal({"Reports"}, Texts(host.Item("se.ControlCenter")))
                Assert.Equal({"Weekly"}, Texts(host.Item("se.ControlCenter.Reports")))
                Assert.Equal({"Weekly Sales", "Calls"}, Texts(host.Item("se.ControlCenter.Reports.Weekly")))
                ' The flag is set here so that the assertion after log-off shows log-off clears
                ' it.
                Plugin.blnHavePassword = True

                host.App.Logoff()

                ' Log-off empties CCE of its sub-menus but leaves the CCE item itself in place.
                Assert.Empty(Texts(host.Item("se.ControlCenter")))
                Assert.False(Plugin.blnHavePassword)
            End Sub)

        Assert.Empty(ui.Messages)
    End Sub

    <Fact>
    Public Sub Without_CCMenu_txt_log_on_adds_CCE_alone()
        File.Delete(Path.Combine(_folder, "CCMenu.txt"))

        Dim ui As Ui = Host.LogOn(New Ui().On(Of LicenseForm)(Host.Trial),
            Sub(host) Assert.Empty(Texts(host.Item("se.ControlCenter"))))

        Assert.Empty(ui.Messages)
    End Sub

    <Fact>
    Public Sub Menu_lines_give_their_titles_and_an_X_line_keeps_its_report_path_whole()
        ' Only the X line gives an entry, keyed by its title; the "Y::" line is passed over.
        File.WriteAllLines("CCMenu.txt", {"R::Top", "PR::Middle", "X::On Drive:C:\reports\a.rpt", "Y::Other:x"})
        Dim plugin As New Plugin

        plugin.ReadCCMenus()

        Assert.Equal(1, plugin.colMenuItems.Count)
        ' The path keeps its drive colon: the title "On Drive" ends at the colon after it, and the
        ' rest is kept whole as the path.
        Assert.Equal("C:\reports\a.rpt", plugin.colMenuItems("On Drive"))
    End Sub

    <Fact>
    Public Sub The_picker_lists_the_reports_moves_them_and_brings_saved_favourites_back()
        Dim listed(), favourites() As String
        Dim ui As New Ui
        ui.On(Of LicenseForm)(Host.Trial) _
          .On(Of frmReportPicker)(
            Sub(p)
                ' The expected list is in name order, unlike the order in which the constructor
                ' wrote the files.
                listed = Texts(p.AllReportsList)
                ' Moving Sales, Calls and Contacts gives favourites Sales, Calls, Contacts;
                ' Contacts up gives Sales, Contacts, Calls; Sales down gives Contacts, Sales,
                ' Calls; Calls left leaves Contacts, Sales, which Save writes.
                For Each name As String In {"Sales", "Calls", "Contacts"}
                    Pick(p.AllReportsList, Report(name))
                    p.RightButton.PerformClick()
                Next
                Pick(p.FavoriteReportsList, Report("Contacts"))
                p.UpButton.PerformClick()
                Pick(p.FavoriteReportsList, Report("Sales"))
                p.DownButton.PerformClick()
                Pick(p.FavoriteReportsList, Report("Calls"))
                p.LeftButton.PerformClick()
                p.SaveButton.PerformClick()
                ' All-left empties the list after the save, so the second picker shows the saved
                ' pair, not this empty state.
                p.AllLeftButton.PerformClick()
                Assert.Empty(Texts(p.FavoriteReportsList))
                p.ExitButton.PerformClick()
            End Sub) _
          .On(Of frmReportPicker)(
            Sub(p)
                favourites = Texts(p.FavoriteReportsList)
                ' The download button opens the frmMain window, which is answered by its Close
                ' button.
                p.DownloadButton.PerformClick()
                p.ExitButton.PerformClick()
            End Sub) _
          .On(Of frmMain)(Sub(f) f.CloseButton.PerformClick())

        Host.LogOn(ui, Sub(host)
                      host.Item("se.ControlCenter").PerformClick()
                      host.Item("se.ControlCenter").PerformClick()
                      ' Only the picker was opened and no report was run, so the plug-in has
                      ' started no report thread.
                      Assert.Null(host.ReportThread)
                  End Sub)

        Assert.Equal({Report("Calls"), Report("Contacts"), Report("Sales")}, listed)
        Assert.Equal({Report("Contacts"), Report("Sales")}, favourites)
        Assert.Empty(ui.Messages)
    End Sub

    <Fact>
    Public Sub A_saved_favourite_no_longer_listed_is_passed_over_and_Save_still_writes()
        ' Gone.rpt was never written, so the picker passes over it, and Save writes back Sales
        ' alone.
        File.WriteAllLines(Picks, {Report("Gone"), Report("Sales")})
        Dim favourites() As String
        Dim ui As New Ui
        ui.On(Of LicenseForm)(Host.Trial) _
          .On(Of frmReportPicker)(
            Sub(p)
                favourites = Texts(p.FavoriteReportsList)
                p.SaveButton.PerformClick()
                p.ExitButton.PerformClick()
            End Sub)

        Host.LogOn(ui, Sub(host) host.Item("se.ControlCenter").PerformClick())

        Assert.Equal({Report("Sales")}, favourites)
        Assert.Equal({Report("Sales")}, File.ReadAllLines(Picks))
        Assert.Empty(ui.Messages)
    End Sub

    <Fact>
    Public Sub Without_the_rules_file_the_picker_lists_the_registry_reports_folder()
        ' Without rulestxt.xml, the reports folder comes from the Reports value under this key in
        ' the local-machine hive; Finally removes the key even when log-on fails.
        Const Key As String = "Software\QuateRen Multimedia Systems"
        File.Delete(_rules)
        Registry.LocalMachine.CreateSubKey(Key).SetValue("Reports", _folder)
        Dim listed() As String
        Dim ui As New Ui
        ui.On(Of LicenseForm)(Host.Trial) _
          .On(Of frmReportPicker)(
            Sub(p)
                listed = Texts(p.AllReportsList)
                p.ExitButton.PerformClick()
            End Sub)

        Try
            Host.LogOn(ui, Sub(host) host.Item("se.ControlCenter").PerformClick())
        Finally
            Registry.LocalMachine.DeleteSubKeyTree(Key)
        End Try

        Assert.Equal({Report("Calls"), Report("Contacts"), Report("Sales")}, listed)
        Assert.Empty(ui.Messages)
    End Sub

    <Fact>
    Public Sub The_picker_keeps_order_at_the_list_ends_and_RUN_needs_a_selection()
        Dim order() As String
        Dim ui As New Ui
        ui.On(Of LicenseForm)(Host.Trial) _
          .On(Of frmReportPicker)(
            Sub(p)
                ' With nothing selected, RUN shows "Please select an item." and the right arrow
                ' moves nothing.
                p.ConfirmButton.PerformClick()
                p.RightButton.PerformClick()
                Assert.Empty(Texts(p.FavoriteReportsList))
                For Each name As String In {"Sales", "Calls"}
                    Pick(p.AllReportsList, Report(name))
                    p.RightButton.PerformClick()
                Next
                ' Sales is already first and Calls already last, so neither move changes the
                ' order.
                Pick(p.FavoriteReportsList, Report("Sales"))
                p.UpButton.PerformClick()
                Pick(p.FavoriteReportsList, Report("Calls"))
                p.DownButton.PerformClick()
                order = Texts(p.FavoriteReportsList)
                p.ExitButton.PerformClick()
            End Sub)

        Host.LogOn(ui, Sub(host)
                      host.Item("se.ControlCenter").PerformClick()
                      ' RUN was refused, so no report thread was started.
                      Assert.Null(host.ReportThread)
                  End Sub)

        Assert.Equal({Report("Sales"), Report("Calls")}, order)
        Assert.Equal({"Please select an item."}, ui.Messages)
    End Sub

    <Fact>
    Public Sub RUN_opens_the_chosen_report_in_the_viewer_and_closing_it_cleans_up()
        Dim shown As CrystalDecisions.CrystalReports.Engine.ReportDocument = Nothing
        Dim shownFile As String = Nothing
        Dim ui As New Ui
        ui.On(Of LicenseForm)(Host.Trial) _
          .On(Of frmReportPicker)(
            Sub(p)
                Pick(p.AllReportsList, Report("Calls"))
                p.ConfirmButton.PerformClick()
            End Sub) _
          .On(Of frmCrystalViewer)(
            Sub(v)
                shown = v.MyReportDocument
                ' FileName is read before Close, so the check does not rest on what closing does
                ' to the document.
                shownFile = shown.FileName
                v.Close()
            End Sub)

        Host.LogOn(ui, Sub(host) host.RunReport("se.ControlCenter", ui))

        Assert.Equal(Report("Calls"), shownFile)
        ' The viewer logs on with the user and PAD file that Host.LogOn passed, "Chris" and
        ' "db.pad".
        Assert.Equal("Chris", shown.LogonUser)
        Assert.Equal("db.pad", shown.LogonServer)
        Assert.Empty(ui.Messages)
    End Sub

    <Fact>
    Public Sub A_CCMenu_item_opens_its_own_report()
        Dim shownFile As String = Nothing
        Dim ui As New Ui
        ui.On(Of LicenseForm)(Host.Trial) _
          .On(Of frmCrystalViewer)(
            Sub(v)
                shownFile = v.MyReportDocument.FileName
                v.Close()
            End Sub)

        ' The urn joins "se.ControlCenter" and the R, PR and X titles with dots.
        Host.LogOn(ui, Sub(host) host.RunReport("se.ControlCenter.Reports.Weekly.Weekly Sales", ui))

        Assert.Equal(Report("Sales"), shownFile)
        Assert.Empty(ui.Messages)
    End Sub

    <Fact>
    Public Sub A_second_report_opened_while_the_first_is_shown_keeps_its_own_viewer()
        Dim first, second As frmCrystalViewer
        Dim ui As New Ui
        ui.On(Of LicenseForm)(Host.Trial) _
          .On(Of frmCrystalViewer)(Sub(v) first = v) _
          .On(Of frmCrystalViewer)(Sub(v) second = v)

        ' Under Mono a modal viewer disables the other windows: the host runs the second item's
        ' command itself, and the second viewer closes before the first.
        Host.LogOn(ui, Sub(host)
                           host.Item("se.ControlCenter.Reports.Weekly.Weekly Sales").PerformClick()
                           ' Kept because ReportThread reads the plug-in's last started thread,
                           ' which the next call replaces.
                           Dim one As Thread = host.ReportThread
                           ui.WaitUntil(Function() first IsNot Nothing)
                           ' "Calls" is the title of an X line in the constructor's CCMenu.txt,
                           ' and the second viewer shows that line's report.
                           host.Plugin.StartThread("Calls")
                           ui.WaitUntil(Function() second IsNot Nothing)
                           Assert.Equal(Report("Calls"), second.MyReportDocument.FileName)
                           ' Each viewer belongs to its own report thread, so Close is run on that
                           ' thread through Invoke.
                           second.Invoke(New MethodInvoker(AddressOf second.Close))
                           ' ReportThread now gives the second viewer's thread; the first viewer's
                           ' thread is checked through one.
                           ui.WaitUntil(Function() Not host.ReportThread.IsAlive)
                           first.Invoke(New MethodInvoker(AddressOf first.Close))
                           ui.WaitUntil(Function() Not one.IsAlive)
                       End Sub)

        Assert.True(first.IsDisposed)
        Assert.Empty(ui.Messages)
    End Sub
End Class
