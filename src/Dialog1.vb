''' <summary>
''' Shows a dialog that closes itself five seconds after it loads unless OK or Cancel is clicked
''' first; each button sets DialogResult before closing, so the caller can tell which one was
''' chosen.
''' </summary>
Public Class Dialog1

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CancelActionButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelActionButton.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Dialog1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Interval is in milliseconds.
        Me.Timer1.Interval = 5000
        Me.Timer1.Start()

    End Sub

    ''' <summary>
    ''' The timeout closes the form without setting DialogResult.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Close()

    End Sub
End Class
