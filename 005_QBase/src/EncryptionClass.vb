''' <summary>
''' Where the program keeps its hidden strings: the database password and the string that licence
''' keys are checked against (LicKeyHelper). Those strings are not in these files. The string made
''' here is new at each start, so no key can be made against it and every key is refused; the
''' password is empty, as the database files here carry none.
''' </summary>
Friend Class EncryptionClass
    Private Shared ReadOnly SStr As String = Guid.NewGuid.ToString("N")

    Friend Shared Function getPswd() As String
        Return String.Empty
    End Function

    Friend Shared Function getSStr() As String
        Return SStr
    End Function
End Class
