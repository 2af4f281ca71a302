Public Class ImpExpInfo

#Region "Const Info 4 DLL"

    Friend Shared LicOK As Boolean
    Private Const UC1 As String = "9826"
    Private Const UC2 As String = "736"

    Public Shared Sub SetLicence(ByVal LicKey As String)
        If IsNumeric(LicKey) Then
            If CInt(LicKey) / 2 = CInt(UC1 & UC2) Then
                LicOK = True
            End If
        End If
    End Sub

#End Region

End Class
