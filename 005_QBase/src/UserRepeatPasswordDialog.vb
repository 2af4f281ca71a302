''' <summary>
''' Asks for a new password a second time, when an account without a password logs in.
''' </summary>
''' <remarks></remarks>
Public Class UserRepeatPasswordDialog

    ' an internal var to hold the password typed, kept once the dialog is disposed
    Private PswdStr As String

    ''' <summary>
    ''' Shows the dialog and returns the password typed, or an empty string on cancel.
    ''' </summary>
    Public Function ShowDialogWithPswdStr(owner As Form) As String
        PswdStr = ""
        MyBase.ShowDialog(owner)
        Return PswdStr
    End Function

    Private Sub UserRepeatPasswordDialog_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        tbRepeatPassword.Focus()
    End Sub

    Private Sub UserRepeatPasswordDialog_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult = Windows.Forms.DialogResult.OK Then
            PswdStr = tbRepeatPassword.Text
        End If
    End Sub

    Private Sub UserRepeatPasswordDialog_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub
End Class
