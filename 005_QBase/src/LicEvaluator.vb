' Decides at startup whether the app may run and in which edition, and stores the outcome in
' shared fields. If no licence holder and no key are saved, it grants a lifetime Free edition.
' Otherwise it checks the saved key with LicKeyHelper.ValidateLicence, and copies that class's
' shared results only after the expiry and clock checks pass. Every failed step closes the splash
' screen and hands over to AppRegister, whose result becomes the return value.
Imports System.Deployment.Application
Imports Microsoft.VisualBasic.CompilerServices

Class LicEvaluator
    'Returns true or false, based on the validity of the license key
    'Makes all the variables public so that they can be accessed throughout the app
    Friend Const AllowFreeEdition As Boolean = True
    Public Enum AppLicTypeEnum
        TimeLimited
        LifeTime
    End Enum
    Friend Shared AppLicType As AppLicTypeEnum
    Friend Shared AppLicSerialNum As Byte
    Friend Shared AppLicSwitch As Integer
    Friend Shared AppLicValidDate As DateTime
    ''' <summary>
    ''' Read once when the class is first used; it may be Nothing, so each CloseSplash call is
    ''' guarded.
    ''' </summary>
    Private Shared MySplash As SplashScreen = My.Application.SplashScreen

    Friend Shared Function LicEvaluated() As Boolean
        'first of fall, pick the string from encryptionClass
        Dim ScrStr = EncryptionClass.getSStr
        ' With neither value saved, the app runs as Free with a far-future date, and today is
        ' stamped as last used so the clock check below has a baseline.
        If (My.Settings.AppLicHolder = "" AndAlso My.Settings.AppLicKey = "") Then
            My.Settings.AppLastUsedDate = Date.Now.Date
            My.Settings.Save()
            AppLicValidDate = #1/1/2099#
            AppLicType = AppLicTypeEnum.LifeTime
            AppVars.AppEdition = AppVars.AppEditionEnum.Free
            Return True
        End If
        Dim LicValid As Boolean = LicKeyHelper.ValidateLicence(ScrStr, My.Settings.AppLicHolder, My.Settings.AppLicKey)
        If LicValid = True Then
            Dim ValidDate As DateTime = LicKeyHelper.ValidDate
            'If License is time limited and has expired
            If (Date.Now.Date > ValidDate.Date) Then
                If MySplash IsNot Nothing Then
                    MySplash.CloseSplash()
                End If
                MsgBox("The license has expired.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                If AppRegister() Then
                    Return True
                Else
                    Return False
                End If

            ElseIf My.Settings.AppLastUsedDate.Date > Date.Now.Date OrElse My.Settings.AppBlackListed Then
                If MySplash IsNot Nothing Then
                    MySplash.CloseSplash()
                End If
                MsgBox("Invalid system time detected. You need to register you copy with a new licence. Contact your vendor for more information.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                My.Settings.AppBlackListed = True
                My.Settings.Save()
                If AppRegister() Then
                    Return True
                Else
                    Return False
                End If

            Else
                'If all tests succeeded
                My.Settings.AppLastUsedDate = Date.Now.Date
                AppLicSwitch = CType(LicKeyHelper.VersionSwitch, Byte)
                ' LicKeyHelper sets LicenceType to 1 only for keys dated 12/31/2099, so those map
                ' to LifeTime and all other keys map to TimeLimited.
                AppLicType = CType(LicKeyHelper.LicenceType, AppLicTypeEnum)
                AppLicValidDate = ValidDate.Date

                'tool type decleration
                Select Case LicKeyHelper.Switch1
                    ' Switch1 is the first byte of the key's version-switch block; any value other
                    ' than 1 or 2 gives Free.
                    Case 1
                        AppVars.AppEdition = AppVars.AppEditionEnum.Pro
                    Case 2
                        AppVars.AppEdition = AppVars.AppEditionEnum.Standard
                    Case Else
                        AppVars.AppEdition = AppVars.AppEditionEnum.Free
                End Select

                'serial key registration 
                AppLicSerialNum = LicKeyHelper.Switch3

                Return True
            End If
        Else
            If MySplash IsNot Nothing Then
                MySplash.CloseSplash()
            End If
            If AppRegister() Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns whether the dialog was confirmed. The blacklist is cleared only when AppLicType, as
    ''' it stands after the dialog, is LifeTime, and settings are not saved here.
    ''' </summary>
    Private Shared Function AppRegister() As Boolean
        If RegistrationForm.ShowDialog() = DialogResult.OK Then
            If AppLicType = AppLicTypeEnum.LifeTime Then
                My.Settings.AppBlackListed = False
            End If
            My.Settings.AppLastUsedDate = DateTime.Now.Date
            Return True
        End If
        Return False
    End Function
End Class
