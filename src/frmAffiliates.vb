''' <summary>
''' Lets the user pick an affiliate by company name and hands the chosen identifier back to the
''' caller. On load, Affiliates.xml is read from the application's base folder into the dataset
''' field, and its "Affiliates" table is bound to the combo box. On OK, the selected row's
''' identifier is copied into AffiliateID, which the caller reads after the form closes. Because the
''' combo and the OK handler use the same dataset, combo positions match table rows.
''' </summary>
Public Class frmAffiliates
    Private Const c_AffiliatesXML_File As String = "Affiliates.xml"
    Private Const c_t_Affiliate_Name As String = "CompanyName"
    ''' <summary>
    ''' Stays Nothing unless OK is clicked while an item is selected.
    ''' </summary>
    Private af_AffiliateID As String
    ''' <summary>
    ''' Filled once by LoadMembers and read again by OKButton_Click.
    ''' </summary>
    Private ds As New Affiliates

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Property AffiliateID() As String
        Get
            Return Me.af_AffiliateID
        End Get
        Set(ByVal vAffiliateID As String)
            Me.af_AffiliateID = vAffiliateID
        End Set
    End Property

    Private Sub frmAffiliates_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CreditLabel.Text = "Please select your name as it appears on your Affiliate Program. Contact our Office For all correspondance related to your Affiliate Pay or to join our Affiliate Program"
        ' Enter triggers OK and Esc triggers Cancel.
        Me.AcceptButton = OKButton
        Me.CancelButton = CancelActionButton
        LoadMembers()
    End Sub
    Private Sub fillAffiliatesList()

        Dim d As New Affiliates
        Dim y As System.Windows.Forms.DialogResult = _
        System.Windows.Forms.MessageBox.Show(d.Tables(0).TableName)
        If System.Windows.Forms.DialogResult.OK Then
            System.Windows.Forms.MessageBox.Show(CType(d.Tables(0).Rows.Count, String))
            AffiliatesComboBox.DataSource = d.Tables("Affiliate")
        End If
        AffiliatesComboBox.DisplayMember = c_t_Affiliate_Name

    End Sub
    Private Sub LoadMembers()
        ' BaseDirectory ends with a path separator, so plain concatenation gives the full file
        ' path.
        Dim dir As String = AppPath()
        If System.IO.File.Exists(dir & c_AffiliatesXML_File) Then
            ' Clearing first keeps rows from an earlier read from sitting beside the new ones.
            ds.Clear()
            ds.ReadXml(dir & c_AffiliatesXML_File)
            AffiliatesComboBox.DataSource = ds.Tables("Affiliates")

        Else
            ' Without the file the combo stays unbound, so OK finds no selection and takes no
            ' identifier.
            System.Windows.Forms.MessageBox.Show("Operation Failed to Process Data From Source; Please check Database!")
        End If
        AffiliatesComboBox.DisplayMember = c_t_Affiliate_Name
    End Sub
    Public Shared Function AppPath() As String
        Return System.AppDomain.CurrentDomain.BaseDirectory
    End Function
    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' The combo is bound to this same table, so SelectedIndex is also the row index; column 1
        ' holds the identifier. With no rows there is no selection, and no identifier is taken.
        ' Setting DialogResult closes the form.
        If AffiliatesComboBox.SelectedIndex > -1 Then Me.AffiliateID = CType(ds.Tables("Affiliates").Rows.Item(AffiliatesComboBox.SelectedIndex).Item(1), String)

    End Sub

    ''' <summary>
    ''' Leaves AffiliateID as it was.
    ''' </summary>
    Private Sub CancelActionButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelActionButton.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
