''' <summary>
''' Tells the user why a licence call failed; eSellerateError keeps the failure's text.
''' </summary>
Public Class FailureDialog
    Public eSellerateError As String
End Class
