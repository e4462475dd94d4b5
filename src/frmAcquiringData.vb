''' <summary>
''' Form whose label is set to an acquiring-data message when the form loads.
''' </summary>
Public Class frmAcquiringData

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Private Sub frmAcquiringData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MessageLabel.Text = "Acquiring Data ..."
    End Sub

End Class
