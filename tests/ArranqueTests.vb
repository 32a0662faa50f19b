Imports MivaTia

''' <summary>Start behind the licence check, clock, maker's page, connection, stations.</summary>
Public Class ArranqueTests

    ''' <summary>
    ''' Types something that is not a serial number and checks that the dialog refuses it. It must
    ''' show one message, keep its serial flag false and stay open. Only after the dialog is closed
    ''' does the test get the main form, which must be an MDI container with the ribbon and the
    ''' station tree showing and the status label reading "Listo".
    ''' </summary>
    <Fact>
    Public Sub SerieIncorrectaRechazada_YPrincipalConCinta()
        Ui.Run(Sub()
                   Dim dlg As New frmSerial
                   dlg.Show()
                   dlg.txtNumSerie.Text = "NO-ES-UN-NUMERO-DE-SERIE"
                   ' The message list is cleared just before the click, so the one-element
                   ' comparison sees only what this click produced.
                   Ui.Mensajes.Clear()
                   dlg.btnAceptar.PerformClick()
                   Assert.Equal({"El número de serie no es correcto."}, Ui.Mensajes)
                   Assert.False(dlg.mvarNumeroSerieCorrecto)
                   Assert.True(dlg.Visible)
                   dlg.Close()
               End Sub)
        ' The form is obtained outside Ui.Run, but its controls are read only inside Ui.Run.
        Dim f = Ui.Principal()
        Ui.Run(Sub()
                   Assert.True(f.IsMdiContainer)
                   Assert.True(f.Metro.Visible)
                   Assert.True(f.advEstaciones.Visible)
                   Assert.Equal("Listo", f.lblReady.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub RelojMuestraLaHoraActual()
        Dim f = Ui.Principal()
        ' Waits a second and a half so the clock label has had time to be filled before it is
        ' read.
        Ui.Esperar(1500)
        Dim texto = Ui.Run(Function() f.lblFechaHora.Text)
        ' Only the first four characters of "HH:mm" are compared, so a minute change during the
        ' test does not fail it: a label showing 14:37 and a Now of 14:38 both start with "14:3".
        Assert.StartsWith(Format(Now, "HH:mm").Substring(0, 4), texto)
        Assert.Contains(Format(Now, "yyyy"), texto)
    End Sub

    <Fact>
    Public Sub PaginaDelFabricanteEnElNavegador()
        'El botón abre la URL del fabricante con Process.Start. Con un abridor (xdg-open) lo recibe;
        'el Mono de esta máquina no entrega URLs a ninguno y responde "Cannot find the specified file".
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "mivatia_xdg")
        ' Puts a small xdg-open script in its own temp folder; the script writes its first
        ' argument to url.txt, so the URL the button hands over can be read back.
        IO.Directory.CreateDirectory(dir)
        Dim salida = IO.Path.Combine(dir, "url.txt")
        ' Removes any url.txt left by an earlier run, so a stale URL cannot make the test pass.
        IO.File.Delete(salida)
        Dim script = IO.Path.Combine(dir, "xdg-open")
        IO.File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$1"" > '" & salida & "'" & vbLf)
        ' The script must be executable before the click, so the test waits for chmod to finish.
        Process.Start("chmod", "+x " & script).WaitForExit()
        ' Putting the folder first on PATH makes this script the opener that is found before any
        ' real one.
        Environment.SetEnvironmentVariable("PATH", dir & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim f = Ui.Principal()
        Dim fallo As Exception = Nothing
        Try
            Ui.Run(Sub() Ui.Clic(f.btnMSM))
        Catch ex As Exception
            ' Both outcomes named in the comment above are accepted. Here the inner exception of
            ' what Ui.Run threw is kept; its own inner exception is checked below.
            fallo = ex.InnerException
        End Try
        If fallo Is Nothing Then
            ' The opener runs as a separate process, so the test gives it two seconds to write the
            ' file before reading it.
            Ui.Esperar(2000)
            Assert.StartsWith("http://www.fabricante.example", IO.File.ReadAllText(salida).Trim)
        Else
            ' When no opener receives the URL, the innermost exception must be a Win32Exception
            ' raised from inside btnMSM_Click.
            Assert.IsType(Of ComponentModel.Win32Exception)(fallo.InnerException)
            Assert.Contains("btnMSM_Click", fallo.InnerException.StackTrace)
        End If
    End Sub

    ''' <summary>
    ''' Runs the setup dialog as on a first start, with no saved connection, and tries it twice:
    ''' once against a reachable server and once against a host that cannot exist.
    ''' </summary>
    <Fact>
    Public Sub ConexionBBDD_BuenaYMalaServidor()
        Ui.BaseDatos()
        Ui.Run(Sub()
                   ' Blanking both the saved connection string and RUTA makes the dialog behave as
                   ' if nothing had been configured yet.
                   Ui.Ajustes.CadenaConexion = ""
                   ModComandosSQL.RUTA = ""
                   Dim dlg = Ui.Formularios.frmSetup
                   dlg.Show()
                   ' With nothing saved, the user box must already hold the default user.
                   Assert.Equal("mivatia", dlg.txtUsuario.Text)
                   dlg.txtServidor.Text = "localhost"
                   dlg.txtBD.Text = "mivatia"
                   Ui.Mensajes.Clear()
                   dlg.btnAceptar.PerformClick()
                   Assert.Contains("Conexión establecida.", Ui.Mensajes(0))
                   Assert.Contains("Database=", Ui.Ajustes.CadenaConexion)
                   ' After a successful accept, the connection string read back from the settings
                   ' must open, and it must be the same string that RUTA now holds.
                   Assert.True(ProbarConexionConBD(Ui.Formularios.frmSetup.LeerCadenaConexion_Settings()))
                   Assert.Equal(Ui.Formularios.frmSetup.LeerCadenaConexion_Settings(), ModComandosSQL.RUTA)
                   ' The stored connection must not have SSL disabled.
                   Assert.NotEqual(MySql.Data.MySqlClient.MySqlSslMode.Disabled, New MySql.Data.MySqlClient.MySqlConnectionStringBuilder(ModComandosSQL.RUTA).SslMode)

                   dlg = Ui.Formularios.frmSetup
                   dlg.Show()
                   ' Uses a host under the reserved .invalid domain, which never resolves, so the
                   ' failure path is taken.
                   dlg.txtServidor.Text = "servidor-que-no-existe.invalid"
                   dlg.txtBD.Text = "mivatia"
                   Ui.Mensajes.Clear()
                   dlg.btnAceptar.PerformClick()
                   Assert.Contains("Sin acceso a la base de datos", Ui.Mensajes(0))
                   dlg.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' Adds station MMB03_B starting from an empty list of saved keys: first with a wrong key, then
    ''' with key 102. A success must save the name and key joined by a tab, add a "0_ADCP" node to
    ''' the tree and add an entry under the add-station button.
    ''' </summary>
    <Fact>
    Public Sub AnadirEstacion_ClaveBuenaYMala()
        Dim f = Ui.Principal()
        Ui.Run(Sub()
                   Ui.Ajustes.ClavesEstaciones = ""
                   Dim dlg As New frmAddEstacion
                   dlg.Show()
                   Assert.Contains("MMB03_B", dlg.cmbEstaciones.Items.Cast(Of Object).Select(Function(o) o.ToString))
                   dlg.cmbEstaciones.Text = "MMB03_B"
                   dlg.txtClave.Text = "999"
                   Ui.Mensajes.Clear()
                   dlg.btnAceptar.PerformClick()
                   ' Contains is used rather than Equal, so any other messages the click raises do
                   ' not matter.
                   Assert.Contains("La clave no es correcta.", Ui.Mensajes)

                   dlg = New frmAddEstacion
                   dlg.Show()
                   dlg.cmbEstaciones.Text = "MMB03_B"
                   dlg.txtClave.Text = "102"
                   Ui.Mensajes.Clear()
                   dlg.btnAceptar.PerformClick()
                   Assert.Contains("Estación añadida correctamente.", Ui.Mensajes)
                   Assert.Contains("MMB03_B" & vbTab & "102", Ui.Ajustes.ClavesEstaciones)
                   Assert.NotNull(f.advEstaciones.FindNodeByName("0_ADCP"))
                   Assert.Contains(f.btnAddEstacion.SubItems.Cast(Of Object), Function(i) i.Text = "MMB03_B")
                   dlg.Close()
               End Sub)
    End Sub

End Class
