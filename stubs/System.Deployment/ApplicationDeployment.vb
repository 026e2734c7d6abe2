' Stand-in for ClickOnce's ApplicationDeployment: nothing here is deployed by ClickOnce, so the
' program is never network deployed and has no current deployment.
Namespace System.Deployment.Application
    Public Class ApplicationDeployment
        Public Shared ReadOnly Property IsNetworkDeployed As Boolean
            Get
                Return False
            End Get
        End Property

        Public Shared ReadOnly Property CurrentDeployment As ApplicationDeployment
            Get
                Throw New InvalidOperationException("The application is not deployed by ClickOnce.")
            End Get
        End Property

        Public ReadOnly Property CurrentVersion As Version
            Get
                Return New Version()
            End Get
        End Property
    End Class
End Namespace
