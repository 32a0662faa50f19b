Partial Public NotInheritable Class frmSplashScreen

    Private WithEvents tmrComunicaciones As New System.Windows.Forms.Timer

    Private Sub frmSplashScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' The first tick, after 3000 ms, releases the timer and closes the form.
        tmrComunicaciones.Interval = 3000
        tmrComunicaciones.Enabled = True

        'Se asigna textos a las vistas String.Format 
        If My.Application.Info.Title <> "" Then
        End If
        ' The designer text is a format string, so this runs once; version 2.5 shows as "Versión
        ' 2.05".
        Version.Text = System.String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
        Copyright.Text = My.Application.Info.Copyright

    End Sub

    Private Sub FuncionTimer() Handles tmrComunicaciones.Tick

        Try
            tmrComunicaciones.Dispose()
            Me.Close()

        Catch ex As Exception


        End Try
    End Sub

End Class
