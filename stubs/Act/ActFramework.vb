' Stand-in for the Act! host program's framework API: the logged-on user, the database's lock event
' and the contact fields (none here).

Namespace Act.Framework

    Public Class ActFramework
        Public ReadOnly Property CurrentUser As New ActUser
        Public ReadOnly Property Database As New Act.Framework.Database.ActDatabase
        Public ReadOnly Property Contacts As New Act.Framework.Contacts.ContactManager
    End Class

    Public Class ActUser
        Public Property UserLogOn As String
    End Class

End Namespace

Namespace Act.Framework.Database

    Public Class DatabaseLockInformation
    End Class

    Public Class ActDatabase
        Public Event BeforeDatabaseLock(ByVal sender As Object, ByVal LockInfo As DatabaseLockInformation)
    End Class

End Namespace

Namespace Act.Framework.Contacts

    Public Class ContactFieldDescriptor
        Public Property DisplayName As String
        Public Property TableName As String
        Public Property ColumnName As String
    End Class

    Public Class ContactManager
        Public Function GetContactFieldDescriptors() As ContactFieldDescriptor()
            Return New ContactFieldDescriptor() {}
        End Function
    End Class

End Namespace

Namespace Act.Framework.Companies

    Public Class CompanyFieldDescriptor
    End Class

End Namespace
