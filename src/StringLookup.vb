''' <summary>
''' Stand-in for the program's hidden strings: the real table is not part of this source and nothing
''' here decodes it. Each key reads as its own number, so qm(40164) gives "40164"; file names,
''' captions and the eSeller ProgId that the program looks up are those numbers.
''' </summary>
Public Class StringLookup
    Public Shared Function qm(ByVal key As Integer) As String
        Return key.ToString()
    End Function
End Class
