''' <summary>
''' Borderless, centred window whose only content is the fixed "Please Wait!" text.
''' </summary>
Public Class frmPleaseWait

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub


End Class
