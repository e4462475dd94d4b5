''' <summary>
''' Dialog whose OK and Cancel buttons set DialogResult, which closes it when shown with ShowDialog
''' and gives the caller the user's choice.
''' </summary>
Public Class frmSerialNumber

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Private Sub frmSerialNumber_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Enter now clicks OkButton and Esc clicks CancelSerialButton.
        AcceptButton = OkButton
        CancelButton = CancelSerialButton

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click

        Me.DialogResult = DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelSerialButton.Click

        Me.DialogResult = DialogResult.Cancel

    End Sub

End Class
