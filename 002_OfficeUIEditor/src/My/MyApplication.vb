' Handles application startup with an empty handler, so no extra startup work runs.
Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup

        End Sub

    End Class

End Namespace
