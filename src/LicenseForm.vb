' Runs the licensing dialog for a product through the eSellerate COM control. It offers purchase,
' serial-number registration or continuing in trial, checks a serial stored in the registry, and
' offers updates. The public properties supply the product and customer values passed to the
' control. The handlers and CheckStoredActivation create the shared _seller object on demand and
' release it when their operation ends. Every purchase or activation return code flows into
' ShowResult, which on 0 stores the serial under the registry key that CheckStoredActivation
' reads, and on any other code shows a FailureDialog.
Imports System.IO
Imports System.Xml
Imports ESELLERATECONTROL365Lib

Friend Class LicenseForm

    ''' <summary>
    ''' IsRegistered is reset on Load and set only by a zero result in ShowResult, which also clears
    ''' TrialExpired.
    ''' </summary>
    Friend IsRegistered, TrialExpired, IsBusy As Boolean
    Private _version As String
    Private _productName As String
    Private _productCode As String
    Private _validationKey As String
    Private _customerName As String
    Private _affiliateId As String
    Private _customerEmail As String
    Private _customerPhone As String
    Private _activationKey As String
    Private _serialNumber As String
    ''' <summary>
    ''' A stored serial is accepted only if its first seven characters equal this prefix.
    ''' </summary>
    Private _serialPrefix As String
    Private _lastError As String

    ''' <summary>
    ''' Created on demand from the looked-up ProgID and set back to Nothing after each licensing
    ''' operation, so every operation starts with a fresh control instance.
    ''' </summary>
    Private _seller As ESELLERATECONTROL365Lib.eSeller
    ''' <summary>
    ''' Set by LoadSpecials at load; when True, purchase opens _specialUrl instead of the affiliate
    ''' dialog.
    ''' </summary>
    Private _specialsLoaded As Boolean
    Private _specials As New Special
    Private _specialText As String
    Private _specialUrl As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Property Version() As String
        Get
            Return _version
        End Get
        Set(ByVal Value As String)
            _version = Value
        End Set
    End Property

    ''' <summary>
    ''' Shadows the inherited ProductName so the product's own name is used in captions, menu texts
    ''' and as the registry application name.
    ''' </summary>
    Public Shadows Property ProductName() As String
        Get
            Return _productName
        End Get
        Set(ByVal Value As String)
            _productName = Value
        End Set
    End Property

    Public Property ProductCode() As String
        Get
            Return _productCode
        End Get
        Set(ByVal Value As String)
            _productCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Passed as the last argument to ValidateSerialNumber when checking a stored serial.
    ''' </summary>
    Public Property ValidationKey() As String
        Get
            Return _validationKey
        End Get
        Set(ByVal Value As String)
            _validationKey = Value
        End Set
    End Property

    Public Property CustomerName() As String
        Get
            Return _customerName
        End Get
        Set(ByVal Value As String)
            _customerName = Value
        End Set
    End Property

    Public Property AffiliateId() As String
        Get
            Return _affiliateId
        End Get
        Set(ByVal Value As String)
            _affiliateId = Value
        End Set
    End Property

    Public Property CustomerEmail() As String
        Get
            Return _customerEmail
        End Get
        Set(ByVal Value As String)
            _customerEmail = Value
        End Set
    End Property

    Public Property CustomerPhone() As String
        Get
            Return _customerPhone
        End Get
        Set(ByVal Value As String)
            _customerPhone = Value
        End Set
    End Property

    ''' <summary>
    ''' Passed to Purchase, ActivateSerialNumber and ValidateActivation.
    ''' </summary>
    Public Property ActivationKey() As String
        Get
            Return _activationKey
        End Get
        Set(ByVal Value As String)
            _activationKey = Value
        End Set
    End Property

    Public Property SerialNumber() As String
        Get
            Return _serialNumber
        End Get
        Set(ByVal Value As String)
            _serialNumber = Value
        End Set
    End Property

    Public Property SerialPrefix() As String
        Get
            Return _serialPrefix
        End Get
        Set(ByVal Value As String)
            _serialPrefix = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the message text of the last non-zero result handled by ShowResult; it is empty when
    ''' that code had no mapped message.
    ''' </summary>
    Public Property LastError() As String
        Get
            Return _lastError
        End Get
        Set(ByVal Value As String)
            _lastError = Value
        End Set
    End Property

    Private Sub AboutMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutMenuItem.Click
        Dim result As MsgBoxResult

        ' The message without _version is used while the label still equals this looked-up text;
        ' ShowResult writes _version into the label after a successful activation.
        If VersionLabel.Text = StringLookup.qm(34309) Then
            result = MsgBox(_productName + StringLookup.qm(34212), MsgBoxStyle.OkOnly, StringLookup.qm(34197) + _productName)
        Else
            result = MsgBox(_productName + StringLookup.qm(34188) + _version + StringLookup.qm(34191), MsgBoxStyle.OkOnly, StringLookup.qm(34197) + _productName)
        End If
    End Sub

    Private Sub PurchaseProduct(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ret As Integer

        ' Purchase takes the customer, affiliate and activation values from the properties. Its
        ' code goes to ShowResult, which reads from _seller on a 0 result, so the release must
        ' come afterwards.
        If _seller Is Nothing Then
            _seller = CType(CreateObject(StringLookup.qm(34177)), ESELLERATECONTROL365Lib.eSeller)
        End If
        ret = _seller.Purchase(_productCode, _customerName, _customerEmail, _customerPhone, "", "", 0, "", _affiliateId, "", _activationKey, "")
        ShowResult(ret)
        _seller = Nothing
    End Sub

    Private Sub QuitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuitMenuItem.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub UpdateMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateMenuItem.Click
        Dim ret As Integer
        Dim locations As Integer
        Dim objectval As String

        ' Get eSellerate object if doesn't already exist.
        If _seller Is Nothing Then
            _seller = CType(CreateObject(StringLookup.qm(34177)), ESELLERATECONTROL365Lib.eSeller)
        End If

        ' Check for update.
        ret = _seller.CheckForUpdate(_productCode, _customerName, _customerEmail, _customerPhone, "", "", 0, "", "", "", "", "")

        ' Codes -3 and -1 end silently, -2 shows a message, and any code not listed is ignored;
        ' only 0 starts an update.
        Select Case ret
            Case -3
                ' Do nothing.
            Case -2
                MsgBox(StringLookup.qm(34295))
            Case -1
                ' Do nothing.
            Case 0
                ' Get the URL prepend for the files to download.
                locations = _seller.GetFileLocationCount()
                ' The location count itself is used as the index, e.g. a count of 2 requests
                ' location 2.
                objectval = _seller.GetFileLocation(locations)

                ' Call LaunchUpdate to start the update process.
                Close()
                ' The form is closed first, then LaunchUpdate receives the download location and
                ' this executable's path.
                ret = _seller.LaunchUpdate(objectval, Application.ExecutablePath)
                _seller = Nothing
        End Select
        _seller = Nothing
    End Sub

    Private Sub LicenseForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts hidden and unregistered; AcceptButton and CancelButton map Enter to Continue and
        ' Escape to Exit.
        Me.Visible = False
        IsRegistered = False
        Me.AcceptButton = ContinueButton
        Me.CancelButton = ExitButton
        PurchaseOption.Text = StringLookup.qm(34525) + _productName
        RegisterOption.Text = StringLookup.qm(34253) + _productName
        TrialOption.Text = StringLookup.qm(34153) + _productName
        ' Checked once per load; ContinueButton_Click uses the result to pick the purchase path.
        _specialsLoaded = LoadSpecials()
    End Sub

    Private Sub PurchaseMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PurchaseMenuItem.Click
        PurchaseOption.Checked = True
        ' Selecting the purchase option first makes the shared Continue logic take the purchase
        ' branch.
        ContinueButton_Click(sender, e)
    End Sub

    Private Sub ContinueButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContinueButton.Click
        ' DialogResult starts as OK and stays OK only when neither branch below changes it, e.g.
        ' when trial is chosen, or purchase is chosen while already registered.
        Me.Hide()
        Me.DialogResult = DialogResult.OK

        If PurchaseOption.Checked And Not IsRegistered Then
            If Not _specialsLoaded Then
                Dim SpecialForm As New frmAffiliates
                SpecialForm.ShowDialog()
                ' The affiliate ID is copied before the result is checked, so it is set even when
                ' the dialog is cancelled.
                Me.AffiliateId = SpecialForm.AffiliateID

                If SpecialForm.DialogResult = DialogResult.OK Then
                    PurchaseProduct(sender, e)
                End If
                SpecialForm.Dispose()
                ' After the purchase path the caller gets Cancel, whether or not the purchase
                ' succeeded.
                DialogResult = DialogResult.Cancel
            Else
                Try
                    DialogResult = DialogResult.Cancel
                    ' Opens the URL with the system's default handler; any failure to start it is
                    ' swallowed and the result stays Cancel.
                    Dim SpecialForPram As System.Diagnostics.Process = System.Diagnostics.Process.Start(_specialUrl)
                Catch
                End Try
            End If
        End If

        If RegisterOption.Checked Then
            ' Registration runs its own dialog and activation; the form then reports Cancel.
            RegisterMenuItem_Click(sender, e) ' Should show Serial number textboxes.
            DialogResult = DialogResult.Cancel
        End If

        Close()
    End Sub

    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        ' Exit shares the Quit path, so both give Cancel.
        QuitMenuItem_Click(sender, e)
    End Sub

    Private Sub RegisterMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterMenuItem.Click
        Dim mr As New frmSerialNumber
        Dim res As DialogResult
        Dim ret As Integer

        res = mr.ShowDialog
        ' The serial is read before the dialog is disposed; a cancelled dialog changes nothing.
        If mr.DialogResult = DialogResult.OK Then
            _serialNumber = mr.SerialNumberBox.Text
            mr.Dispose()
            If _seller Is Nothing Then
                _seller = CType(CreateObject(StringLookup.qm(34177)), ESELLERATECONTROL365Lib.eSeller)
            End If
            Me.Hide()
            ' The wait form is shown non-modally only while the blocking ActivateSerialNumber call
            ' runs.
            Dim wait As New frmPleaseWait
            wait.Show()
            ret = _seller.ActivateSerialNumber(_productCode, _activationKey, _serialNumber, 1)
            wait.Close()
            ' ShowResult runs before _seller is released because a 0 result reads the serial back
            ' from it.
            ShowResult(ret)
            _seller = Nothing
        Else
            mr.Dispose()
        End If

    End Sub

    Friend Sub CheckStoredActivation()
        Dim ret As Integer
        Dim valid As Integer
        Dim regkey As String

        ' Menu captions are built here from _productName, so they reflect the value set before
        ' this call.
        PurchaseMenuItem.Text = StringLookup.qm(33810) + _productName + StringLookup.qm(33815)
        RegisterMenuItem.Text = StringLookup.qm(33803) + _productName + StringLookup.qm(33815)
        AboutMenuItem.Text = StringLookup.qm(34197) + _productName + StringLookup.qm(33815)

        ' Get eSellerate object if doesn't already exist.
        Try
            ' Each step below catches its own exception, shows two message boxes and carries on
            ' with the next step.
            If _seller Is Nothing Then
                _seller = CType(CreateObject(StringLookup.qm(34177)), ESELLERATECONTROL365Lib.eSeller)
            End If
        Catch ex As System.Exception
            MessageBox.Show(StringLookup.qm(33797))
            MessageBox.Show(ex.ToString)
        End Try

        ' Get registry key.
        Try
            ' GetSetting returns the looked-up default when nothing is stored for this product,
            ' section 1 and key, which is the same key ShowResult writes.
            regkey = GetSetting(_productName, 1, StringLookup.qm(33895), StringLookup.qm(33876))
        Catch ex As System.Exception
            MessageBox.Show(StringLookup.qm(33867))
            MessageBox.Show(ex.ToString)
        End Try

        ' Matching the default means no serial is stored, so no validation or activation happens
        ' and ShowResult is not called.
        If regkey = StringLookup.qm(33876) Then
            valid = 0
        Else
            ' Validate the serial number only if we found one in the registry.
            Try
                valid = _seller.ValidateSerialNumber(regkey, "", "", _validationKey)
            Catch ex As System.Exception
                MessageBox.Show(StringLookup.qm(33928))
                MessageBox.Show(ex.ToString)
            End Try

            ' A positive result from ValidateSerialNumber counts as valid; zero or negative
            ' results are treated as invalid.
            If valid > 0 Then
                ' Example: a stored serial whose first seven characters equal SerialPrefix passes;
                ' any other first seven characters reset valid to 0 and show a message.
                If _serialPrefix <> Strings.Left(regkey, 7) Then
                    ' Invalid serial number for our brand id.
                    valid = 0
                    MessageBox.Show(StringLookup.qm(34038))
                End If
            Else
                valid = 0
            End If
        End If

        If valid > 0 Then
            Try
                ' A 0 from ValidateActivation skips reactivation, and ShowResult(0) then marks the
                ' product registered.
                ret = _seller.ValidateActivation(_productCode, _activationKey, regkey)
            Catch ex As System.Exception
                MessageBox.Show(StringLookup.qm(35639))
                MessageBox.Show(ex.ToString)
            End Try

            ' Only a non-zero result triggers ActivateSerialNumber, whose return code then
            ' replaces ret.
            If ret <> 0 Then
                Try
                    ret = _seller.ActivateSerialNumber(_productCode, _activationKey, regkey, 1)
                Catch ex As System.Exception
                    MessageBox.Show(StringLookup.qm(35603))
                    MessageBox.Show(ex.ToString)
                End Try
            End If

            ShowResult(ret)
        End If

        ' The control is released whether or not anything was validated.
        _seller = Nothing
    End Sub

    ''' <summary>
    ''' Maps an eSellerate return code to the form's state. 0 registers the product, and the listed
    ''' negative codes get a looked-up message. Every non-zero code, mapped or not, shows the
    ''' failure dialog with the numeric code.
    ''' </summary>
    Public Sub ShowResult(ByVal rc As Integer)
        Dim locations As Integer
        Dim objectval As String

        Try
            objectval = String.Empty

            Select Case rc
                Case -3
                    objectval = StringLookup.qm(35697)
                Case -2
                    objectval = StringLookup.qm(35677)
                Case -1
                    objectval = StringLookup.qm(35762)
                Case -25000
                    objectval = StringLookup.qm(35721)
                Case -25001
                    objectval = StringLookup.qm(35839)
                Case -25002
                    objectval = StringLookup.qm(35813)
                Case -25003
                    objectval = StringLookup.qm(35387)
                Case -25004
                    objectval = StringLookup.qm(35365)
                Case -25005
                    objectval = StringLookup.qm(35347)
                Case -25009
                    objectval = StringLookup.qm(35448)
                Case 0
                    VersionLabel.Text = _version
                    ' Needs _seller to be set. The count is used as the index, so a count of 1
                    ' reads serial 1; with a count of 0 the previous _serialNumber is kept.
                    locations = _seller.GetSerialNumberCount()
                    If locations > 0 Then
                        _serialNumber = _seller.GetSerialNumber(locations)
                    End If
                    SerialNumberLabel.Text = _serialNumber
                    If _serialNumber IsNot Nothing Then
                        Try
                            ' Saved under the same product, section and key that
                            ' CheckStoredActivation reads, so the next check finds it.
                            SaveSetting(_productName, 1, StringLookup.qm(33895), _serialNumber)
                        Catch ex As System.Exception
                            MessageBox.Show(StringLookup.qm(35425))
                            MessageBox.Show(ex.ToString)
                        End Try
                    End If

                    ' Once registered, the purchase and register menus are hidden and only update
                    ' stays offered.
                    PurchaseMenuItem.Visible = False
                    RegisterMenuItem.Visible = False
                    UpdateMenuItem.Visible = True
                    IsRegistered = True
                    TrialExpired = False
            End Select

            ' If an error occurred, tell the user what happened.
            If rc <> 0 Then
                Dim f As New FailureDialog
                ' For an unmapped code such as -25006, objectval stays empty, so _lastError is
                ' empty and only the numeric code identifies the failure.
                _lastError = objectval

                Dim errout As String = String.Empty
                ' The message is assembled from looked-up fragments around the product name, the
                ' mapped text and the numeric code.
                errout = errout + StringLookup.qm(35499) + _productName + StringLookup.qm(35475)
                errout = errout + StringLookup.qm(35456) + objectval + StringLookup.qm(33441)
                errout = errout + StringLookup.qm(35562) + CStr(rc) + StringLookup.qm(33441)
                errout += StringLookup.qm(35537)

                f.FailureMessage.Text = errout
                f.eSellerateError = _lastError
                f.ShowDialog()
            End If

        Catch ex As System.Exception
            ' Any exception raised while handling the result is shown in a message box and not
            ' rethrown.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Function LoadSpecials() As Boolean
        Dim dirpath As String = GetBaseDirectory()

        ' The specials file is looked for in the application base directory under a looked-up
        ' name. Without it the function returns False and purchase uses the affiliate dialog.
        If File.Exists(dirpath + StringLookup.qm(35074)) Then
            _specials.Clear()
            Dim settings As New XmlReaderSettings()
            ' DTDs are ignored and no resolver is set, so the reader fetches no external DTDs or
            ' entities.
            settings.DtdProcessing = DtdProcessing.Ignore
            settings.XmlResolver = Nothing
            Using reader As XmlReader = XmlReader.Create(dirpath + StringLookup.qm(35074), settings)
                _specials.ReadXml(reader)
            End Using

            ' Only the first row of the looked-up table is used, with column 0 as the offer text
            ' and column 1 as the URL. The file must contain that table with at least one row, or
            ' this lookup throws.
            _specialText = CStr(_specials.Tables(StringLookup.qm(35179)).Rows(0).Item(0))
            _specialUrl = CStr(_specials.Tables(StringLookup.qm(35179)).Rows(0).Item(1))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' LoadSpecials appends the specials file name directly to this directory.
    ''' </summary>
    Public Shared Function GetBaseDirectory() As String
        Return System.AppDomain.CurrentDomain.BaseDirectory
    End Function

End Class
