' Sets up the application's single-instance, visual-style, settings-saving and shutdown behaviour,
' and picks the main and splash forms. The Startup handler cancels startup first and clears the
' cancel only after the terms, evaluation and data-setup checks pass, so any earlier Exit Sub
' closes the app before MainWindow appears. There are two fatal-error paths. One is a domain-wide
' handler for non-UI errors, which is registered at startup and removed at shutdown or after an
' error. The other is the framework's UnhandledException event, which shows the error dialog and
' then stops the main loop on the next idle.
Namespace My
Partial Friend Class MyApplication

    Public Sub New()
        MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
        Me.IsSingleInstance = True
        Me.EnableVisualStyles = True
        Me.SaveMySettingsOnExit = True
        Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
    End Sub

    Protected Overrides Sub OnCreateMainForm()
        Me.MainForm = My.Forms.MainWindow
    End Sub

    Protected Overrides Sub OnCreateSplashScreen()
        Me.SplashScreen = My.Forms.SplashScreen
    End Sub

    Private Sub MyApplication_Startup( _
      ByVal sender As Object, _
      ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup

        ' Startup is cancelled by default, so every return before the final assignment leaves it
        ' cancelled and the application ends without showing the main form.
        e.Cancel = True

        System.Threading.Thread.Sleep(10)
        ' The splash form can be Nothing, so each use below checks for it first.
        Dim splash As SplashScreen = DirectCast(Me.SplashScreen, SplashScreen)

        ' Registered before licensing and settings work, so a non-UI failure during the rest of
        ' startup still reaches the fatal-error dialog.
        Me.RegisterExceptionHandlers()

        DocListView.DocListViewInfo.SetLicence("LICENSE-KEY")

        qbInteraction.BizInteractionInfo.SetLicence("LICENSE-KEY")

        BizImpExp.ImpExpInfo.SetLicence("LICENSE-KEY")

        BizSqlHelpers.SqlCeHelperInfo.SetLicence("LICENSE-KEY")

        GemBox.Spreadsheet.SpreadsheetInfo.SetLicense("FREE-LIMITED-KEY")


        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en")

        AppLog.Initialize()

        ' The terms dialog appears only for network-deployed installs; other installs skip it even
        ' when terms are not yet accepted.
        If MySettingsProperty.Settings.AppTermsAccepted = False Then
            If System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed Then
                ' The splash is closed first so it does not cover the modal terms dialog.
                If Not splash Is Nothing Then splash.CloseSplash()
                If TermsForm.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    CommonFunctionsHelper.OpenWebPageProcess(MySettingsProperty.Settings.WWWInstalled)

                Else
                    Exit Sub
                End If
            End If
        End If

        ' If evaluation fails, e.Cancel stays True and startup ends with no message here.
        If LicEvaluator.LicEvaluated() Then

            If System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed = False Then
                If AppDataHelper.Initialize() = False Then
                    If Not splash Is Nothing Then splash.CloseSplash()
                    MsgBox("Error setting up application data files for first time use. Try restarting.")
                    Exit Sub
                End If
            End If

            If Not splash Is Nothing Then splash.UpdateSplashStatus(AppLoadStatusEnum.StartingApp)
            e.Cancel = False
        End If
    End Sub


    Private Sub MyApplication_Shutdown(sender As Object, e As EventArgs) Handles Me.Shutdown

        Me.UnregisterExceptionHandlers()

    End Sub

    Public Shared Sub RegisterExceptionHandlers()
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf CurrentDomain_UnhandledException
    End Sub


    Public Shared Sub UnregisterExceptionHandlers()
        RemoveHandler AppDomain.CurrentDomain.UnhandledException, AddressOf CurrentDomain_UnhandledException
    End Sub

    Private Shared Sub CurrentDomain_UnhandledException(sender As Object, e As System.UnhandledExceptionEventArgs)
        ' Fatal non-UI error
        Try
            ' If ExceptionObject is not an Exception, CType throws and control drops to the Catch,
            ' which shows a plain message box instead.
            Dim ex As Exception = CType(e.ExceptionObject, Exception)
            FatalErrorDialog.ShowDialog(ex, False)

            ' Removed before Exit so this handler does not run again while the application shuts
            ' down.
            UnregisterExceptionHandlers()
            Windows.Forms.Application.Exit()
        Catch ex As Exception
            ' ... just give up in a manner
            ' that allows for the UI to kick off Logoff or Shutdown
            Try
                MessageBox.Show("Fatal Non-UI Error. " & vbLf & _
                                "Reason: " & ex.Message, _
                                "QBase", MessageBoxButtons.OK, MessageBoxIcon.Error)
                UnregisterExceptionHandlers()
            Finally
                ' Finally makes sure Exit is called even if the message box itself fails.
                Windows.Forms.Application.Exit()
            End Try
        End Try
    End Sub

    Private Sub MyApplication_UnhandledException(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
        ' Tells the framework to close the application once this handler returns.
        e.ExitApplication = True

        FatalErrorDialog.ShowDialog(e.Exception, False)

        UnregisterExceptionHandlers()

        ' EndMainLoop runs on the first idle of whichever message loop is still running after this
        ' handler returns.
        AddHandler Windows.Forms.Application.Idle, AddressOf EndMainLoop
    End Sub

    ''' <summary>
    ''' Under Mono the Application.Exit that ExitApplication brings posts its quit to the innermost
    ''' loop's window, which it has just closed, so after an error inside a dialog the main loop kept
    ''' running. Once the main loop is idle, with no main form left, the quit goes to the loop itself.
    ''' </summary>
    Private Sub EndMainLoop(sender As Object, e As EventArgs)
        ' Removed first so the loop is ended only once.
        RemoveHandler Windows.Forms.Application.Idle, AddressOf EndMainLoop
        ApplicationContext.MainForm = Nothing
        Windows.Forms.Application.ExitThread()
    End Sub

End Class
End Namespace
