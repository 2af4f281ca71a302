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

    ''' <summary>
    ''' Only a network-deployed program has a current deployment, so this always throws here.
    ''' </summary>
    Public Shared ReadOnly Property CurrentDeployment As ApplicationDeployment
        Get
            Throw New InvalidOperationException("The application is not network-deployed.")
        End Get
    End Property

    ''' <summary>
    ''' The deployment's data folder; never reached, since there is no current deployment.
    ''' </summary>
    Public ReadOnly Property DataDirectory As String
        Get
            Return ""
        End Get
    End Property

End Class
