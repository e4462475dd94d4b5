''' <summary>
''' The specials data set that LicenseForm reads from its XML file; the file gives its table.
''' </summary>
Public Class Special
    Inherits DataSet
End Class
