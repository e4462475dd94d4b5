Imports ESELLERATECONTROL365Lib

''' <summary>
''' The licence window as the plug-in runs it at log-on, with the eSellerate stand-in refusing, and
''' the affiliates list it offers at purchase.
''' </summary>
Public Class LicenseTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test reads the Affiliates.xml shipped
    ''' beside the tests, and Dispose writes that text back after any test that overwrites it.
    ''' </summary>
    Private ReadOnly _affiliates As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Affiliates.xml")
    Private ReadOnly _shipped As String = File.ReadAllText(_affiliates)

    Public Sub Dispose() Implements IDisposable.Dispose
        ' PurchasePaid is shared by all instances, so a test that sets it must not leave it set
        ' for the next test.
        eSeller.PurchasePaid = False
        File.WriteAllText(_affiliates, _shipped)
        ' VB's GetSetting gives "" for a missing setting and DeleteSetting throws for one, hence
        ' the check before the stored serial is removed.
        If GetSetting("ValdaTro", "1", "33895") <> "" Then DeleteSetting("ValdaTro", "1", "33895")
    End Sub

    ''' <summary>Logs on, answering the windows as ui says; True when the CCE menu came.</summary>
    Private Shared Function LogOn(ByVal ui As Ui) As Boolean
        Dim menu As Boolean
        ' The item is looked up inside body, before LogOn closes the window and so logs off.
        Host.LogOn(ui, Sub(host) menu = host.Item("se.ControlCenter") IsNot Nothing)
        Return menu
    End Function

    Private Shared Function Refusal(ByVal failures As List(Of String)) As Action(Of FailureDialog)
        Return Sub(f)
                   ' Each failure dialog is recorded as "eSellerateError|message" and dismissed
                   ' with OK so that log-on goes on.
                   failures.Add(f.eSellerateError & "|" & f.FailureMessage.Text)
                   f.OKButton.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub The_trial_goes_on_to_the_menu_and_Exit_does_not()
        Assert.True(LogOn(New Ui().On(Of LicenseForm)(Sub(l)
                                                          l.TrialOption.Checked = True
                                                          l.ContinueButton.PerformClick()
                                                      End Sub)))
        ' Exit leaves the licence window without a licence, so the CCE menu never appears.
        Assert.False(LogOn(New Ui().On(Of LicenseForm)(Sub(l) l.ExitButton.PerformClick())))
    End Sub

    <Fact>
    Public Sub Purchase_offers_the_affiliates_then_shows_the_refusal()
        Dim names() As String = Nothing
        Dim failures As New List(Of String)
        Dim ui As New Ui
        ui.On(Of LicenseForm)(Sub(l)
                                  l.PurchaseOption.Checked = True
                                  l.ContinueButton.PerformClick()
                              End Sub) _
          .On(Of frmAffiliates)(Sub(a)
                                    ' The combo box items are DataRowView rows of the affiliates
                                    ' table, read by their CompanyName column.
                                    names = a.AffiliatesComboBox.Items.Cast(Of DataRowView)().Select(Function(r) CStr(r("CompanyName"))).ToArray()
                                    a.OKButton.PerformClick()
                                End Sub) _
          .On(Of FailureDialog)(Refusal(failures))

        Assert.False(LogOn(ui))

        Assert.Equal({"No affiliate"}, names)
        ' The stub refuses the purchase with Refused (-2), and qm returns its key as text, so
        ' eSellerateError is "35677" and the dialog's message contains "-2".
        Assert.StartsWith("35677|", Assert.Single(failures))
        Assert.Contains(CStr(eSeller.Refused), failures(0))
        Assert.Empty(ui.Messages)
    End Sub

    <Fact>
    Public Sub The_Purchase_menu_offers_the_affiliates_once_and_Cancel_buys_nothing()
        Dim ui As New Ui
        ' Here Purchase is chosen from the menu rather than by the option and Continue; Cancel in
        ' the affiliates window ends with no CCE menu and no message.
        ui.On(Of LicenseForm)(Sub(l) l.PurchaseMenuItem.PerformClick()) _
          .On(Of frmAffiliates)(Sub(a) a.CancelActionButton.PerformClick())

        Assert.False(LogOn(ui))

        Assert.Empty(ui.Messages)
    End Sub

    <Fact>
    Public Sub With_a_specials_file_Purchase_opens_its_offer_instead_of_the_affiliates()
        ' The file name is the text of key 35074 in the base directory; Finally removes it so that
        ' later Purchase tests get the affiliates window again.
        Dim specials As String = AppDomain.CurrentDomain.BaseDirectory & "35074"
        ' _x0033_5179 is XmlConvert's encoding of the element name "35179", needed because an XML
        ' name cannot begin with a digit; the offer's Url names a file that does not exist.
        File.WriteAllText(specials, "<Special><_x0033_5179><Text>Offer</Text><Url>" & Path.Combine(Path.GetTempPath(), "no-such-offer") & "</Url></_x0033_5179></Special>")
        Dim ui As New Ui
        ui.On(Of LicenseForm)(Sub(l) l.PurchaseMenuItem.PerformClick())

        Try
            Assert.False(LogOn(ui))
        Finally
            File.Delete(specials)
        End Try

        Assert.Empty(ui.Messages)
    End Sub

    <Fact>
    Public Sub A_paid_purchase_registers_and_the_menu_comes()
        ' With the flag set, the stub's Purchase returns 0, and the assertions below show the
        ' licence window then counts as registered.
        eSeller.PurchasePaid = True
        Dim license As LicenseForm = Nothing
        Dim ui As New Ui
        ui.On(Of LicenseForm)(Sub(l)
                                  license = l
                                  l.PurchaseOption.Checked = True
                                  l.ContinueButton.PerformClick()
                              End Sub) _
          .On(Of frmAffiliates)(Sub(a) a.OKButton.PerformClick())

        Assert.True(LogOn(ui))

        Assert.True(license.IsRegistered)
        ' Once registered, the window hides Purchase and shows Update in its menus.
        Assert.False(license.PurchaseMenuItem.Visible)
        Assert.True(license.UpdateMenuItem.Visible)
        Assert.Empty(ui.Messages)
    End Sub

    <Fact>
    Public Sub Register_takes_a_serial_waits_and_shows_the_refusal()
        Dim failures As New List(Of String)
        Dim ui As New Ui
        ui.On(Of LicenseForm)(Sub(l)
                                  l.RegisterOption.Checked = True
                                  l.ContinueButton.PerformClick()
                              End Sub) _
          .On(Of frmSerialNumber)(Sub(s)
                                      ' Any serial will do, because the stub never accepts an
                                      ' activation or a validation.
                                      s.SerialNumberBox.Text = "VT-0000-MADE-UP"
                                      s.OkButton.PerformClick()
                                  End Sub) _
          .On(Of FailureDialog)(Refusal(failures))

        Assert.False(LogOn(ui))

        Assert.StartsWith("35677|", Assert.Single(failures))
        Assert.Empty(ui.Messages)
    End Sub

    <Fact>
    Public Sub The_File_and_Help_menus_check_for_an_update_show_About_and_Quit()
        Dim ui As New Ui
        ui.On(Of LicenseForm)(Sub(l)
                                  l.UpdateMenuItem.PerformClick()
                                  l.AboutMenuItem.PerformClick()
                                  l.QuitMenuItem.PerformClick()
                              End Sub)

        Assert.False(LogOn(ui))

        ' The update check shows the text of key 34295, and About shows "ValdaTro" followed by the
        ' text of key 34212.
        Assert.Equal({"34295", "ValdaTro34212"}, ui.Messages)
    End Sub

    <Fact>
    Public Sub A_stored_serial_is_checked_at_start_and_refused()
        ' The stored serial sits under the setting that Dispose removes; the stub's
        ' ValidateSerialNumber returns 0, never valid, so the licence window still shows.
        SaveSetting("ValdaTro", "1", "33895", "VT-0000-STORED")
        Dim shown As Boolean
        Dim ui As New Ui
        ui.On(Of LicenseForm)(Sub(l)
                                  shown = True
                                  l.ExitButton.PerformClick()
                              End Sub)

        Assert.False(LogOn(ui))

        Assert.True(shown)
        Assert.Empty(ui.Messages)
    End Sub

    <Fact>
    Public Sub The_affiliates_window_gives_the_chosen_id_and_Cancel_or_an_empty_list_gives_none()
        ' Two rows in the namespace of the affiliates schema; index 1 in the combo box is
        ' "Second", so the chosen ID is "A-2".
        File.WriteAllText(_affiliates, "<Affiliates xmlns=""http://tempuri.org/Affiliates.xsd"">" &
            "<Affiliates><CompanyName>First</CompanyName><AffiliateID>A-1</AffiliateID></Affiliates>" &
            "<Affiliates><CompanyName>Second</CompanyName><AffiliateID>A-2</AffiliateID></Affiliates></Affiliates>")
        Dim chosen, cancelled, empty As frmAffiliates
        Dim ui As New Ui
        ' The three handlers answer the three dialogs opened below, in that order.
        ui.On(Of frmAffiliates)(Sub(a)
                                    a.AffiliatesComboBox.SelectedIndex = 1
                                    a.OKButton.PerformClick()
                                End Sub) _
          .On(Of frmAffiliates)(Sub(a) a.CancelActionButton.PerformClick()) _
          .On(Of frmAffiliates)(Sub(a) a.OKButton.PerformClick())

        ui.Run(Sub()
                   chosen = New frmAffiliates
                   Assert.Equal(DialogResult.OK, chosen.ShowDialog())
                   cancelled = New frmAffiliates
                   Assert.Equal(DialogResult.Cancel, cancelled.ShowDialog())
                   ' The file is rewritten before the third window is made, so that window lists
                   ' no rows, and OK on it still yields no ID.
                   File.WriteAllText(_affiliates, "<Affiliates xmlns=""http://tempuri.org/Affiliates.xsd"" />")
                   empty = New frmAffiliates
                   Assert.Equal(DialogResult.OK, empty.ShowDialog())
               End Sub)

        Assert.Equal("A-2", chosen.AffiliateID)
        Assert.Null(cancelled.AffiliateID)
        Assert.Null(empty.AffiliateID)
    End Sub
End Class
