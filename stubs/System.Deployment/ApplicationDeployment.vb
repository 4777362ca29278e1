' Stand-in for ClickOnce deployment: Mono's System.Deployment has no ApplicationDeployment. It holds
' only the members the program calls. This program is never network-deployed here.
Namespace System.Deployment.Application
    Public NotInheritable Class ApplicationDeployment
        Private Sub New()
        End Sub

        Public Shared ReadOnly Property IsNetworkDeployed() As Boolean
            Get
                Return False
            End Get
        End Property

        Public Shared ReadOnly Property CurrentDeployment() As ApplicationDeployment
            Get
                Throw New InvalidOperationException("The application was not deployed by ClickOnce.")
            End Get
        End Property

        Public ReadOnly Property CurrentVersion() As Version
    End Class
End Namespace
