Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Mono's Entity Framework lacks its schema resources: they are served before any form opens
        ''' a data context.
        ''' </summary>
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            EntityFrameworkResources.Resolver.Register()
        End Sub

    End Class

End Namespace
