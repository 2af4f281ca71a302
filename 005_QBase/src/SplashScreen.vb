''' <summary>
''' Shown by the application framework on its own thread while the program starts. The startup
''' code reports its progress and closes it through the two methods below, which marshal onto
''' the splash's thread.
''' </summary>
Public NotInheritable Class SplashScreen

    Private Sub SplashScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblTitle.Text = My.Application.Info.Title
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString
        lblStatus.Text = "Loading..."
    End Sub

    Public Sub UpdateSplashStatus(ByVal status As AppLoadStatusEnum)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of AppLoadStatusEnum)(AddressOf UpdateSplashStatus), status)
            Exit Sub
        End If
        Select Case status
            Case AppLoadStatusEnum.CheckingForUpdates
                lblStatus.Text = "Checking for updates..."
            Case AppLoadStatusEnum.LoadingDatabase
                lblStatus.Text = "Loading the database..."
            Case AppLoadStatusEnum.StartingApp
                lblStatus.Text = "Starting..."
            Case Else
                lblStatus.Text = ""
        End Select
        lblStatus.Refresh()
    End Sub

    ''' <summary>
    ''' Hides the splash before a dialog of the startup code shows, so the dialog isn't covered.
    ''' </summary>
    Public Sub CloseSplash()
        If Me.IsDisposed Then Exit Sub
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf CloseSplash))
            Exit Sub
        End If
        Me.Hide()
    End Sub

End Class
