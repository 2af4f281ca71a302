Public Class BizInteractionInfo

#Region "Const Info 4 DLL"

  Friend Shared LicOK As Boolean
  Private Const UC1 = "9826"
  Private Const UC2 = "736"

  ''' <summary>
  ''' A non-numeric key leaves LicOK unchanged, and nothing here ever clears it.
  ''' </summary>
  Public Shared Sub SetLicence(ByVal LicKey As String)
    If IsNumeric(LicKey) Then
      If CInt(LicKey) / 2 = CInt(UC1 & UC2) Then
        LicOK = True
      End If
    End If
  End Sub

#End Region

End Class
