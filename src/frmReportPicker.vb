Imports Act.Framework
Imports Microsoft.Win32
Imports System.IO
Imports System.Xml
Public Class frmReportPicker
    Dim m_app As Act.UI.ActApplication
    Dim m_actFramework As Act.Framework.ActFramework
    Dim colTitles As New Collection
    Dim colFiles As New Collection
    Dim colFileNames As New Collection
    Dim colValues As New Collection
    Dim appDataPath As String = ""
    Dim m_contactColumns As Microsoft.VisualBasic.Collection
    Dim m_policyColumns As Microsoft.VisualBasic.Collection
    Dim m_reportToRun As String

    Public Property app() As Act.UI.ActApplication
        Get
            Return m_app
        End Get
        Set(ByVal value As Act.UI.ActApplication)
            m_app = value
        End Set
    End Property

    Public Property ContactColumnsCollection() As Collection
        Get
            Return m_contactColumns
        End Get
        Set(ByVal value As Collection)
            m_contactColumns = value
        End Set
    End Property

    Public Property PolicyColumnsCollection() As Collection
        Get
            Return m_policyColumns
        End Get
        Set(ByVal value As Collection)
            m_policyColumns = value
        End Set
    End Property

    Public Property ReportToRun() As String
        Get
            Return m_reportToRun
        End Get
        Set(ByVal value As String)
            m_reportToRun = value
        End Set
    End Property

    Private Sub frmReportPicker_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' The comparison is an equality test, so only Ctrl on its own reveals the download button.
        If Control.ModifierKeys = Keys.Control Then
            DownloadButton.Visible = True
        End If
    End Sub
    ' when the form is loaded 
    Private Sub frmReportPicker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The app property must be set before the form is shown, because loading reads the
        ' framework from it straight away.
        m_actFramework = m_app.ActFramework

        loadReports()

        Try
            ' Save writes to this same path, so the two must stay in step or saved favourites will
            ' not be found on the next load.
            If System.IO.File.Exists(appDataPath & "\reportPicks.crpt") Then
                Using reader As New System.IO.StreamReader(appDataPath & "\reportPicks.crpt")

                    ' Peek returns -1 at end of stream, so the loop ends after the last line is read.
                    While reader.Peek() > -1
                        Dim previousPick As String = reader.ReadLine

                        If previousPick IsNot Nothing Then
                            Dim temp As Windows.Forms.ListViewItem
                            Dim original As Windows.Forms.ListViewItem = Nothing


                            For Each item As Windows.Forms.ListViewItem In Me.AllReportsList.Items
                                ' There is no early exit, so if two available items share a title the
                                ' last one found is moved.
                                If item.Text = previousPick Then
                                    original = item
                                End If
                            Next

                            ' A ListViewItem can belong to only one ListView at a time, so a clone
                            ' goes into the favourites and the original is removed from the available
                            ' list. A saved title that is no longer listed is passed over.
                            If original IsNot Nothing Then
                                temp = original.Clone

                                Me.FavoriteReportsList.Items.Add(temp)
                                ' Removing the original keeps a report from appearing in both lists at
                                ' once.
                                Me.AllReportsList.Items.Remove(original)
                            End If
                        End If
                    End While

                End Using
            End If
        Catch ex As Exception

        End Try


    End Sub

    ' a subroutine to populate the available reports ListView with the contact fields
    Private Sub loadcontacts()
        Try
            m_actFramework = m_app.ActFramework

            For Each desc As Act.Framework.Contacts.ContactFieldDescriptor In m_actFramework.Contacts.GetContactFieldDescriptors
                Dim conDesc As Act.Framework.Contacts.ContactFieldDescriptor = desc
                Me.AllReportsList.Items.Add(conDesc.DisplayName)
                colTitles.Add(conDesc.TableName & "." & conDesc.ColumnName, conDesc.DisplayName)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ' adds all the files in the reports folder to the available reports listview box
    Private Sub loadReports()
        'try catch block shows for errors in the code
        Try
            Dim sPath = ReadReportPath(RulesFilePath())
            ' GetFiles returns full paths, which the next step trims into the titles shown and
            ' saved.
            Dim files() As String = IO.Directory.GetFiles(sPath, "*.rpt")

            For Each file As String In files

                Dim title As String = file

                ' The title is the file path with this prefix removed; if the prefix does not
                ' match, the full path stays as the title. Titles are what the picks file stores
                ' and matches on reload, so changing this changes which saved favourites are
                ' found.
                title = Replace(title, sPath & "\Aurigma Reports", "")

                ' The available list sorts ascending, so reports returned from the favourites land
                ' in sorted order rather than at the end.
                Me.AllReportsList.Items.Add(title)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ' returns the path of the rules file next to the executable
    Private Function RulesFilePath() As String
        Dim XmlFileName As String = Application.StartupPath
        XmlFileName += "\rulestxt.xml"
        Return XmlFileName


    End Function


    'this function basically says if the xml file exists (that contains the reports file path) then 
    'give me the path, otherwise build it from the registry
    Private Function ReadReportPath(ByVal XmlFileName As String) As String

        If System.IO.File.Exists(XmlFileName) Then
            'ReadReportPath. This reads the xml file and gets the path
            Dim rules As New StreamReader(XmlFileName)
            ' Only the first line of the rules file is used as the reports path.
            Dim ReportsPath = rules.ReadLine()
            rules.Close()

            If ReportsPath Is Nothing Then
                Return ""
            End If

            Return ReportsPath
        Else

            ' The registry's Reports value is the reports folder itself.
            Return RegistryForReportsPath()

        End If

    End Function

    ' this function reads the registry and returns the reports file path 
    Private Function RegistryForReportsPath() As String
        Dim ReportsKey As String = "Software\QuateRen Multimedia Systems"
        Dim localKey As RegistryKey = Registry.LocalMachine.OpenSubKey(ReportsKey, False)
        Dim SavedReportsPath As String = String.Empty

        'this checks the local machine key, verifies it exists, and gets the reports file path
        If localKey IsNot Nothing Then
            ' A missing value yields an empty string, and a missing key leaves the path empty as
            ' well.
            SavedReportsPath = (CType(localKey.GetValue("Reports", ""), String))
            localKey.Close()
        End If
        Return SavedReportsPath
    End Function

    ' ADD REPORT BUTTON MOVES SELECTED REPORTS TO THE FAVORITE REPORTS LISTVIEW 
    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RightButton.Click

        Dim item As ListViewItem

        ' Only an exact single selection is moved; the designer sets MultiSelect to False on both
        ' lists.
        If Me.AllReportsList.SelectedItems.Count = 1 Then
            item = Me.AllReportsList.SelectedItems.Item(0)

            ' creates clone to put in selected items 
            Dim temp As ListViewItem
            temp = item.Clone

            ' adds to the listview 
            Me.FavoriteReportsList.Items.Add(temp)

            ' removes from the listview 
            Me.AllReportsList.Items.Remove(item)
        End If

    End Sub
    'REMOVE A REPORT FROM THE FAVORITE REPORTS LISTVIEW AND PUT IT BACK IN THE ALL REPORTS LISTVIEW

    Private Sub btnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftButton.Click

        Dim item As ListViewItem

        If Me.FavoriteReportsList.SelectedItems.Count = 1 Then
            item = Me.FavoriteReportsList.SelectedItems.Item(0)

            ' creates a clone to put in the listview 
            Dim temp As ListViewItem
            ' Cloned for the same reason as when adding: the item cannot sit in two ListViews at
            ' once.
            temp = item.Clone

            ' adds clone to listview 
            Me.AllReportsList.Items.Add(temp)

            Me.FavoriteReportsList.Items.Remove(item)
        End If

    End Sub

    'ADD ALL REPORTS TO FAVORITE REPORTS LISTVIEW
    Private Sub btnAllRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        For Each lvi As ListViewItem In AllReportsList.Items

            ' creates a clone to put in the listview 
            Dim temp As ListViewItem
            temp = lvi.Clone

            ' adds clone to listview 
            FavoriteReportsList.Items.Add(temp)
            AllReportsList.Items.Remove(lvi)
        Next

    End Sub

    'REMOVE ALL REPORTS FROM FAVORITES LISTVIEW
    Private Sub btnAllLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllLeftButton.Click
        ' The loop walks a copy, because it removes each item from the list it would walk.
        For Each lvi As ListViewItem In New ArrayList(FavoriteReportsList.Items)
            ' creates a clone to put in the listview 
            Dim temp As ListViewItem
            temp = lvi.Clone

            ' adds clone to listview 
            AllReportsList.Items.Add(temp)
            FavoriteReportsList.Items.Remove(lvi)

        Next
    End Sub

    'CLOSES FORM WHEN EXIT BUTTON IS CLICKED
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        Me.Close()
    End Sub

    'MOVES THE PLACEMENT OF A SELECTED REPORT IN THE FAVORITE REPORTS LISTVIEW UP ONE SPOT
    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpButton.Click
        Dim TempMemberPosition As Integer
        Dim TempItem As ListViewItem

        If FavoriteReportsList.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        TempMemberPosition = FavoriteReportsList.SelectedItems(0).Index

        ' The item at index 0 is already at the top.
        If TempMemberPosition < 1 Then
            Exit Sub
        End If

        TempItem = FavoriteReportsList.SelectedItems(0)


        ' The item is removed before it is inserted so the same object can be reinserted one place
        ' higher.
        FavoriteReportsList.Items.RemoveAt(TempMemberPosition)

        FavoriteReportsList.Items.Insert((TempMemberPosition - 1), TempItem)
    End Sub

    'MOVES THE PLACEMENT OF A SELECTED REPORT IN THE FAVORITE REPORTS LISTVIEW DOWN ONE SPOT
    Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownButton.Click
        Dim TempMemberPosition As Integer
        Dim TempItem As ListViewItem

        If FavoriteReportsList.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        TempMemberPosition = FavoriteReportsList.SelectedItems(0).Index

        ' The last item cannot move down. With 5 items, index 4 exits here; index 3 is removed,
        ' leaving 4 items, and is inserted at index 4, which is the end.
        If TempMemberPosition >= FavoriteReportsList.Items.Count - 1 Then
            Exit Sub
        End If

        TempItem = FavoriteReportsList.SelectedItems(0)


        FavoriteReportsList.Items.RemoveAt(TempMemberPosition)

        FavoriteReportsList.Items.Insert((TempMemberPosition + 1), TempItem)
    End Sub

    ' FIELDING TO PLACING FAVORITE REPORTS IN SOMEWHERE TO SAVE SO THAT IT POPULATES UPON RELOADING OF FORM
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        ' Saving replaces ContactColumnsCollection with the favourite titles in list order and
        ' leaves PolicyColumnsCollection empty.
        m_contactColumns = New Microsoft.VisualBasic.Collection
        m_policyColumns = New Microsoft.VisualBasic.Collection
        ' The file is overwritten, one title per line in favourites order, and loading restores
        ' that order.
        Dim sw As New System.IO.StreamWriter(appDataPath & "\reportPicks.crpt")

        For Each lvi As ListViewItem In Me.FavoriteReportsList.Items
            m_contactColumns.Add(lvi.Text)
            sw.WriteLine(lvi.Text)
        Next
        sw.Close()

    End Sub

    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sr As New System.IO.StreamReader(appDataPath & "\reportPicks.crpt")
        While sr.Peek() > -1

            Dim previousPick As String = sr.ReadLine()
            Dim moveUpItem As String = previousPick

            If moveUpItem IsNot Nothing Then
                Dim upItem As ListViewItem = Nothing

                For Each item As Windows.Forms.ListViewItem In Me.AllReportsList.Items
                    If item.Text = previousPick Then
                        upItem = item
                    End If
                Next

                Dim lvi As ListViewItem = upItem.Clone
                Me.FavoriteReportsList.Items.Add(lvi)
                Me.AllReportsList.Items.Remove(upItem)
            End If

        End While
        sr.Close()
    End Sub

    ' RUN BUTTON PICKS THE SELECTED REPORT AND CLOSES THE FORM
    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfirmButton.Click
        ' A favourite selection takes precedence over one in the available list.
        If Me.FavoriteReportsList.SelectedItems.Count > 0 Then

            m_reportToRun = Me.FavoriteReportsList.SelectedItems(0).Text
            ' ReportToRun is set only on this path or the next one; Exit and the no-selection case
            ' leave it unchanged.
            Me.Close()

        ElseIf Me.AllReportsList.SelectedItems.Count > 0 Then
            m_reportToRun = Me.AllReportsList.SelectedItems(0).Text
            Me.Close()
        Else
            ' With nothing selected the form stays open and ReportToRun keeps its previous value.
            MessageBox.Show("Please select an item.")

        End If


    End Sub


    'DOWNLOAD REPORTS BUTTON BRINGS UPDATE FORM
    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadButton.Click
        Dim f As New frmMain

        ' The dialog is modal, so the picker waits until it closes.
        f.ShowDialog()

    End Sub


End Class
