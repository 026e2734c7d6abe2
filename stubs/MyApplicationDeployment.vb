' Stand-in for WindowsFormsApplicationBase.Deployment, which Mono's Visual Basic runtime lacks.
Namespace My
    Partial Friend Class MyApplication
        Public Shadows ReadOnly Property Deployment As System.Deployment.Application.ApplicationDeployment
            Get
                Return System.Deployment.Application.ApplicationDeployment.CurrentDeployment
            End Get
        End Property
    End Class
End Namespace
