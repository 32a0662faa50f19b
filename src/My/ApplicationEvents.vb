Namespace My

    Partial Friend Class MyApplication

        'Cada arranque pasa por la verificación del número de serie antes de crear el formulario principal
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            ModClv.Verficar_NumeroSerie()
        End Sub

    End Class

End Namespace
