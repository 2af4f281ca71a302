''' <summary>
''' The program's own secrets: the password its database files are created and opened with, and
''' the string that licence keys are checked against (LicKeyHelper).
''' </summary>
Friend Class EncryptionClass
    Private Const DbPswd As String = "a90dd1c2f4ae36d18ee5f772"
    Private Const SStr As String = "5bd23a1caf5cde8a29aa06746187e5dc"

    Friend Shared Function getPswd() As String
        Return DbPswd
    End Function

    Friend Shared Function getSStr() As String
        Return SStr
    End Function
End Class
