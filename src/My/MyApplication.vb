Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' Mono's Visual Basic runtime has no ConsoleApplicationBase.Deployment; this gives the same
        ''' answer from System.Deployment.
        ''' </summary>
        Public Shadows ReadOnly Property Deployment() As System.Deployment.Application.ApplicationDeployment
            Get
                Return System.Deployment.Application.ApplicationDeployment.CurrentDeployment
            End Get
        End Property
    End Class
End Namespace
