''' <summary>
''' Shows the license holder, edition and expiry, and lets the user replace the key through the
''' registration dialog; closing the form by hand after a successful change sets the restart flag
''' and closes the main window.
''' </summary>
Public Class RegistrationInfoForm

    Private Sub RegistrationInfoForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The designer text is kept in Tag so RefreshInfo can show it again in place of a far-off
        ' expiry date.
        Me.LabelLicEdition.Tag = Me.LabelLicEdition.Text
        Me.LabelExpiry.Tag = Me.LabelExpiry.Text
        RefreshInfo()
    End Sub

    Private Sub RefreshInfo()
        Me.tbLicensee.Text = My.Settings.AppLicHolder
        ' Any expiry after 1 Jan 2090 shows the saved label text instead of the date.
        If AppLicValidDate.Date > New Date(2090, 1, 1).Date Then
            labelExpiry.Text = labelExpiry.Tag
        Else
            labelExpiry.Text = AppLicValidDate
        End If
        Me.LabelLicEdition.Text = AppEdition.ToString
    End Sub

    Private Sub btnChangeKey_Click(sender As System.Object, e As System.EventArgs) Handles btnChangeKey.Click
        If RegistrationForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            RefreshInfo()
            RegInfoChanged = True
        End If
    End Sub

    Private RegInfoChanged As Boolean = False

    Private Sub RegistrationInfoForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' A restart is only triggered when the user closes the form after the dialog returned OK.
        If e.CloseReason = CloseReason.UserClosing AndAlso RegInfoChanged = True Then
            MsgBox("The application will now be restarted.", MsgBoxStyle.Information, My.Application.Info.Title)
            AppVars.AppRestarting = True
            QBase.MainWindow.Close()
        End If
        MyBase.Dispose()
    End Sub
End Class
