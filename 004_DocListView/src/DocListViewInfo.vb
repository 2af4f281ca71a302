''' <summary>
''' Keeps a shared licence flag, set once a numeric key passes the check in SetLicence.
''' </summary>
Public Class DocListViewInfo
  Friend Shared LicOK As Boolean
  Private Const UC1 As String = "9826"
  Private Const UC2 As String = "736"

  Public Shared Sub SetLicence(LicKey As String)
    If IsNumeric(LicKey) Then
      ' Half the key must equal UC1 and UC2 joined into one number; otherwise LicOK stays
      ' unchanged.
      If (CInt(LicKey) / 2) = CInt(UC1 & UC2) Then LicOK = True
    End If
  End Sub

End Class
