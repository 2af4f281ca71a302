''' <summary>
''' Shows the licence entry dialog. On load it prefills the holder name from settings. When the
''' dialog closes with OK, it trims both inputs and then either clears the stored licence (empty
''' key) or checks the name and key through LicKeyHelper. A valid, unexpired key is copied into
''' LicEvaluator, saved to settings and mapped to an AppVars edition. An invalid or expired key
''' cancels the close so the user can try again.
''' </summary>
Public Class RegistrationForm
    Sub New()
        ' The UI culture has to be set before InitializeComponent so the localized resources load
        ' in that language. A setting of zero or one character leaves the current culture
        ' unchanged.
        If Len(My.Settings.OptionsUILang) > 1 Then
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(My.Settings.OptionsUILang)
        End If
        InitializeComponent()
    End Sub

    Private Sub RegistrationForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The designer text holds pipe-separated parts. The full string is kept in Tag and only
        ' the second part is shown, so the text must contain a "|" or the index throws.
        LabelFreeInfo.Tag = LabelFreeInfo.Text
        LabelFreeInfo.Text = CStr(LabelFreeInfo.Tag).Split("|"c)(1)

        tbLicensee.Text = My.Settings.AppLicHolder
    End Sub

    Private Sub RegistrationForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only an OK result is processed; any other way of closing leaves settings and licence
        ' state untouched.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            tbLicensee.Text = Trim(tbLicensee.Text)
            tbKey.Text = Trim(tbKey.Text)

            btnOK.Enabled = False
            Threading.Thread.Sleep(500)
            ' An empty key after trimming means removal: the stored licence is wiped and the app
            ' falls back to the Free edition with a lifetime licence type.
            If tbKey.Text = String.Empty Then
                'License DELETED
                With My.Settings
                    .AppLicHolder = ""
                    .AppLicKey = ""
                    .Save()
                End With
                LicEvaluator.AppLicSwitch = Nothing
                LicEvaluator.AppLicValidDate = #1/1/2099#
                LicEvaluator.AppLicType = LicEvaluator.AppLicTypeEnum.LifeTime
                AppVars.AppEdition = AppVars.AppEditionEnum.Free
            Else
                'Validate
                Dim keyValidationResult As Boolean = LicKeyHelper.ValidateLicence(EncryptionClass.getSStr, tbLicensee.Text, tbKey.Text)

                If keyValidationResult = True Then
                    Dim ValidDate As Date = LicKeyHelper.ValidDate
                    ' Only the date parts are compared, so a key is still accepted on its expiry
                    ' day and rejected from the next day on.
                    If Date.Now.Date > ValidDate.Date Then
                        'license valid but expired   
                        MsgBox("This licence key has expired.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        ' Cancelling keeps the dialog open, and btnOK is re-enabled further down.
                        e.Cancel = True

                    Else
                        'licence valid (proper name+key, and licence not expired)
                        MsgBox("The key is valid. Thank you.", MsgBoxStyle.Information, My.Application.Info.Title)

                        LicEvaluator.AppLicSwitch = CByte(LicKeyHelper.VersionSwitch)
                        LicEvaluator.AppLicType = CType(LicKeyHelper.LicenceType, LicEvaluator.AppLicTypeEnum)
                        LicEvaluator.AppLicValidDate = ValidDate

                        With My.Settings
                            .AppLicHolder = tbLicensee.Text
                            .AppLicKey = tbKey.Text
                            .AppLastUsedDate = Date.Now.Date
                            .Save()
                        End With

                        ' A Switch1 of 1 gives Pro and 2 gives Standard; any other value gives
                        ' Free even though the key passed validation.
                        Select Case LicKeyHelper.Switch1
                            Case 1
                                AppVars.AppEdition = AppVars.AppEditionEnum.Pro
                            Case 2
                                AppVars.AppEdition = AppVars.AppEditionEnum.Standard
                            Case Else
                                AppVars.AppEdition = AppVars.AppEditionEnum.Free
                        End Select

                        'website
                        CommonFunctionsHelper.OpenWebPageProcess(My.Settings.WWWRegistered)
                    End If

                Else
                    MsgBox("This is not a valid licence key. Please try again.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    e.Cancel = True

                End If
            End If
            btnOK.Enabled = True
        End If
    End Sub
    Private Sub RegistrationForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        MyBase.Dispose()
    End Sub
End Class
