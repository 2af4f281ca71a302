' Stand-in for ClickOnce's System.Deployment.Application.ApplicationDeployment, which Mono lacks. The program
' is never installed through ClickOnce here, so it is never network-deployed.

Public NotInheritable Class ApplicationDeployment

    Private Sub New()
    End Sub

    ''' <summary>
    ''' False: the program runs from its own folder, not from a ClickOnce deployment.
    ''' </summary>
    Public Shared ReadOnly Property IsNetworkDeployed As Boolean
        Get
            Return False
        End Get
    End Property

End Class
