Imports MivaTia
Imports MivaTia.ModEstructura
Imports MivaTia.ModConstantes

''' <summary>The main window: date range, automatic reload, window management,
''' configuration (file and restart) and raw data export, with the test rows of station MMB03_A in MariaDB.</summary>
Public Class PrincipalTests

    ''' <summary>Form1 shown, with MMB03_A added (frmAddEstacion) when it is not loaded, no chart window, the
    ''' switch off and (unless told not to) nothing checked; returns MMB03_A's station index.</summary>
    Private Shared Function Principal(ByRef f As Form1, Optional desmarcarTodo As Boolean = True) As Integer
        f = Ui.Principal()
        Dim indice = IndiceA()
        If indice = -1 Then
            Ui.Run(Sub() Ui.AnadirEstacion("MMB03_A", "101"))
            indice = IndiceA()
        End If
        ' VB lambdas cannot capture a ByRef parameter, so the form is copied to a local before the
        ' Ui.Run block uses it.
        Dim principalForm = f
        Ui.Run(Sub()
                   ' Turning the switch off stops tmrRecargar, so a reload left running by an
                   ' earlier test cannot redraw charts while this one sets up.
                   principalForm.swOnOff.Value = False
                   For Each c In principalForm.MdiChildren
                       c.Close()
                   Next
                   ' Reiniciar passes False here so the checks restored from the settings file
                   ' survive into the test.
                   If desmarcarTodo Then Desmarcar(principalForm.advEstaciones.Nodes)
               End Sub)
        Return indice
    End Function

    ''' <summary>
    ''' Walks the tree depth first and clears each checked node at every level, so a checked sensor
    ''' under an unchecked station is cleared too.
    ''' </summary>
    Private Shared Sub Desmarcar(nodos As DevComponents.AdvTree.NodeCollection)
        For Each n As DevComponents.AdvTree.Node In nodos
            If n.Checked Then n.Checked = False
            Desmarcar(n.Nodes)
        Next
    End Sub

    ''' <summary>Closes Form1 and shows it again (a new instance, loaded from My.Settings).</summary>
    Private Shared Function Reiniciar(ByRef f As Form1) As Integer
        ' Copied to a local for the lambda, as in Principal; f itself is replaced by the new
        ' instance that Principal returns through ByRef.
        Dim anterior = f
        Ui.Run(Sub() anterior.Close())
        ' A new start reads the user settings file that the closing wrote.
        Ui.Run(Sub() Ui.Ajustes.Reload())
        ' The returned index is MMB03_A's position in the station array as reloaded, which
        ' prefixes the node names such as "0_METEO_0_dirviento".
        Return Principal(f, False)
    End Function

    ''' <summary>
    ''' Returns the first index whose alias is MMB03_A, or -1 when the array is Nothing or holds no
    ''' such alias; with B at 0 and A at 1 it returns 1.
    ''' </summary>
    Private Shared Function IndiceA() As Integer
        Return Ui.Run(Function()
                          If EstacionMMB03 Is Nothing Then Return -1
                          For i = 0 To EstacionMMB03.Length - 1
                              If EstacionMMB03(i).MMB03_Alias = "MMB03_A" Then Return i
                          Next
                          Return -1
                      End Function)
    End Function

    ''' <summary>
    ''' Only the two chart window types count, so other MDI children such as the buoy map are left
    ''' out of the chart assertions.
    ''' </summary>
    Private Shared Function Graficos(f As Form1) As List(Of Form)
        Return Ui.Run(Function() f.MdiChildren.Where(Function(c) TypeOf c Is frmGraf_XY_Polar OrElse TypeOf c Is frmGraf_Profundidad).ToList())
    End Function

    ''' <summary>Answers the next Open/Save file dialog as a user does: types the file name and presses its
    ''' button (again on the next ticks while the dialog stays open).</summary>
    Private Shared Sub ResponderDialogoFichero(ruta As String)
        ' Mono's file dialog opens at the desktop folder and refuses to go on when it does not exist.
        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        ' The timer is created on the UI thread and only started here, so this returns at once;
        ' callers must arm it before the click that opens the dialog, and its ticks keep running
        ' while the modal dialog pumps messages.
        Ui.Run(Sub()
                   Dim visto As Form = Nothing
                   Dim intentos As Integer = 0
                   Dim t As New Windows.Forms.Timer With {.Interval = 200}
                   AddHandler t.Tick, Sub()
                                          intentos += 1
                                          ' Picks the first visible form whose runtime type is
                                          ' named DialogForm, the window that carries the file
                                          ' dialog.
                                          Dim d = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso x.GetType().Name = "DialogForm")
                                          ' Stops once the seen dialog has closed, when none
                                          ' appeared within 100 ticks (about 20 s at 200 ms), or
                                          ' when a different dialog shows up after the first, so a
                                          ' later dialog is not answered with this path.
                                          If (d Is Nothing AndAlso (visto IsNot Nothing OrElse intentos > 100)) OrElse (d IsNot Nothing AndAlso visto IsNot Nothing AndAlso d IsNot visto) Then
                                              t.Stop()
                                              Return
                                          End If
                                          ' Not open yet: the next tick looks again.
                                          If d Is Nothing Then Return
                                          visto = d
                                          ' The dialog's controls are private, so reflection reads
                                          ' the form's owner field to reach the FileDialog, then
                                          ' its file name box and its Open/Save button.
                                          Dim banderas = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
                                          Dim dialogo = d.GetType().GetField("owner", banderas).GetValue(d)
                                          Dim tipo = GetType(FileDialog)
                                          CType(tipo.GetField("fileNameComboBox", banderas).GetValue(dialogo), ComboBox).Text = ruta
                                          CType(tipo.GetField("openSaveButton", banderas).GetValue(dialogo), Button).PerformClick()
                                          ' While the dialog is still visible after the click, the
                                          ' timer keeps ticking and types and clicks again.
                                          If Not d.Visible Then t.Stop()
                                      End Sub
                   t.Start()
               End Sub)
    End Sub

    ''' <summary>
    ''' Builds the same text the date buttons show: the SG date pattern followed by hours and
    ''' minutes.
    ''' </summary>
    Private Shared Function Texto(fecha As Date) As String
        Return Format(fecha, SG & " HH:mm")
    End Function

    ''' <summary>
    ''' Forty days back gives the range warning while thirty days back does not; a non-zero slider
    ''' then replaces the range with the last N hours.
    ''' </summary>
    <Fact>
    Public Sub Fechas_CalendarioAvisoYUltimasHoras()
        Dim f As Form1 = Nothing
        Dim i = Principal(f)
        Ui.Run(Sub()
                   ' Zero on the slider is range mode: the label reads "Rango fechas." and the
                   ' date buttons are enabled.
                   f.sldHoras.Value = 0
                   Assert.True(f.btnFechaIni.Enabled)
                   Assert.Equal("Rango fechas.", f.lblUltimasHoras.Text)
                   ' The end is set first so the forty-day span is measured up to now.
                   f.dtiFechaFin.Value = Now
                   f.btnFechaIni.PerformClick()
                   Assert.True(f.dtiFechaIni.IsPopupCalendarOpen)
                   f.dtiFechaIni.Value = Now.AddDays(-40)
                   ' The warning and the button text come when the calendar popup closes, so
                   ' messages are cleared before that.
                   Ui.Mensajes.Clear()
                   f.dtiFechaIni.IsPopupCalendarOpen = False
                   Assert.Equal(Texto(f.dtiFechaIni.Value), f.btnFechaIni.Text)
                   Assert.Contains("El rango de fechas supera lo recomendado", Ui.Mensajes(0))

                   f.btnFechaIni.PerformClick()
                   f.dtiFechaIni.Value = Now.AddDays(-30)
                   Ui.Mensajes.Clear()
                   f.dtiFechaIni.IsPopupCalendarOpen = False
                   Assert.Empty(Ui.Mensajes)
                   f.btnFechaFin.PerformClick()
                   f.dtiFechaFin.Value = Now.AddHours(-1)
                   f.dtiFechaFin.IsPopupCalendarOpen = False
                   Assert.Equal(Texto(f.dtiFechaFin.Value), f.btnFechaFin.Text)

                   ' "Últimas N horas" replaces the range: the date buttons are disabled and Update uses now - N h.
                   f.sldHoras.Value = 6
                   Assert.Equal("6 horas.", f.lblUltimasHoras.Text)
                   Assert.False(f.btnFechaIni.Enabled)
                   ' Node names are the station index followed by sensor and field, so the index
                   ' from Principal picks MMB03_A's wave height.
                   Ui.Marcar(f, i & "_OLAS_0_alt3")
               End Sub)
        Ui.Actualizar(f)
        Ui.Run(Sub()
                   ' Updating in hours mode rewrites both pickers to now minus six hours and now,
                   ' and the hourly test rows give six chart points.
                   Assert.Equal(6, CInt((f.dtiFechaFin.Value - f.dtiFechaIni.Value).TotalHours))
                   Assert.True(Math.Abs((f.dtiFechaFin.Value - Now).TotalMinutes) < 2)
                   Assert.Equal(Texto(f.dtiFechaIni.Value), f.btnFechaIni.Text)
                   Dim grafico = CType(Graficos(f).Single(Function(g) g.Text.Contains("Altura significante (1/3)")), frmGraf_XY_Polar)
                   Assert.Equal(6, grafico.Chart1.Series(0).Points.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub RecargaAutomatica_EnElTemporizador()
        Dim f As Form1 = Nothing
        Dim i = Principal(f)
        Ui.Run(Sub()
                   f.sldHoras.Value = 6
                   Ui.Marcar(f, i & "_METEO_0_tempaire")
                   ' Switching on starts the timer and enables the interval box but disables the
                   ' manual update button.
                   f.swOnOff.Value = True
                   Assert.True(f.tmrRecargar.Enabled)
                   Assert.True(f.nudMuestreo.Enabled)
                   Assert.False(f.btnActualizarNuevo.Enabled)
                   Assert.True(f.lblTimerOn.Visible)
                   f.nudMuestreo.Value = 10
                   ' The interval box is in minutes: 10 × 60 × 1000 = 600000 ms.
                   Assert.Equal(10 * 60 * 1000, f.tmrRecargar.Interval)
                   ' Ten minutes are not waited for: the same timer ticks sooner.
                   f.tmrRecargar.Interval = 300
               End Sub)
        ' Polls every 200 ms for up to 20 s until a tick has written its check time in the label.
        Dim fin = Date.Now.AddSeconds(20)
        While Not Ui.Run(Function() f.lblTimerOn.Text.StartsWith(" Última revisión: ")) AndAlso Date.Now < fin
            Ui.Esperar(200)
        End While
        Ui.Run(Sub()
                   Assert.StartsWith(" Última revisión: " & Format(Now, "dd-MM-yyyy"), f.lblTimerOn.Text)
                   Assert.Contains(Graficos(f), Function(g) g.Text.Contains("Temperatura del aire"))
                   ' Switching off stops the timer, blanks the label and gives the manual button
                   ' back.
                   f.swOnOff.Value = False
                   Assert.False(f.tmrRecargar.Enabled)
                   Assert.Equal("", f.lblTimerOn.Text)
                   Assert.True(f.btnActualizarNuevo.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub Ventanas_CascadaMosaicoListaPanelYCerrar()
        Dim f As Form1 = Nothing
        Dim i = Principal(f)
        Ui.Run(Sub()
                   f.sldHoras.Value = 6
                   Ui.Marcar(f, i & "_OLAS_0_alt3")
                   Ui.Marcar(f, i & "_METEO_0_dirviento")
               End Sub)
        Ui.Actualizar(f)
        Dim ventanas = Graficos(f)
        Assert.Equal(2, ventanas.Count)
        Ui.Run(Sub()
                   ' Cascade puts the first window at (5, 5) and each next one 20 to the right and
                   ' 30 down, at 840 × 520.
                   Ui.Clic(f.btnOrdenarCascada)
                   ' MdiChildren order decides which window is first; the filter keeps only the
                   ' two chart windows.
                   Dim orden = f.MdiChildren.Where(Function(c) ventanas.Contains(c)).ToList()
                   Assert.Equal(New Point(5, 5), orden(0).Location)
                   Assert.Equal(New Point(25, 35), orden(1).Location)
                   Assert.Equal(New Size(840, 520), orden(1).Size)

                   Ui.Clic(f.btnOrdenarCuadros)
                   ' Two windows: a 2 x 2 grid, side by side on the first row.
                   Assert.Equal(New Point(5, 5), orden(0).Location)
                   ' The second cell starts one pixel past the first window's right edge.
                   Assert.Equal(New Point(5 + orden(0).Width + 1, 5), orden(1).Location)
                   Assert.Equal(orden(0).Size, orden(1).Size)

                   ' "Ventanas activas": one item per window; an item brings its window to front.
                   Dim items = f.btnListaFormsMDI.SubItems.Cast(Of DevComponents.DotNetBar.BaseItem).ToList()
                   ' Titles are sorted on both sides so the submenu order does not matter.
                   Assert.Equal(ventanas.Select(Function(v) v.Text).OrderBy(Function(s) s), items.Select(Function(it) it.Text).OrderBy(Function(s) s))
                   For Each v In ventanas
                       Ui.Clic(items.First(Function(it) it.Text = v.Text))
                       Assert.Same(v, f.ActiveMdiChild)
                   Next

                   Dim ancho = f.pnlLateral.Width
                   ' OnClick is protected, so reflection calls it as a user's click would; the
                   ' first click collapses the side panel to zero width, the second restores the
                   ' width it had.
                   Dim clic = GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                   clic.Invoke(f.ExpandableSplitter1, {EventArgs.Empty})
                   Assert.Equal(0, f.pnlLateral.Width)
                   clic.Invoke(f.ExpandableSplitter1, {EventArgs.Empty})
                   Assert.Equal(ancho, f.pnlLateral.Width)

                   ' Closing all also empties the "Ventanas activas" submenu.
                   Ui.Clic(f.btnCerrarTodo)
                   Assert.Empty(Graficos(f))
                   Assert.Empty(f.btnListaFormsMDI.SubItems)
               End Sub)
    End Sub

    <Fact>
    Public Sub Configuracion_FicheroGuardadoYCargado()
        Dim f As Form1 = Nothing
        Dim i = Principal(f)
        Dim ruta = IO.Path.Combine(IO.Path.GetTempPath(), "mivatia_prueba.config")
        IO.File.Delete(ruta)
        ' Fixed dates let the loaded values be compared exactly with the saved ones.
        Dim ini = New Date(2026, 3, 2, 8, 15, 0)
        Dim fin = New Date(2026, 3, 9, 17, 45, 0)
        Ui.Run(Sub()
                   Ui.Marcar(f, i & "_OLAS_0_alt3")
                   f.sldHoras.Value = 12
                   f.dtiFechaIni.Value = ini
                   f.dtiFechaFin.Value = fin
                   f.nudMuestreo.Value = 15
               End Sub)
        ' The dialog answer is armed before the click that opens the Save dialog.
        ResponderDialogoFichero(ruta)
        Ui.Mensajes.Clear()
        Ui.Run(Sub() f.btnGuardarConf.PerformClick())
        Assert.Contains("Configuración guardada.", Ui.Mensajes)
        Dim contenido = IO.File.ReadAllText(ruta)
        ' The saved file holds two "##@*@##" separators, so it splits into three parts, and
        ' checked nodes are written as name#@#True.
        Assert.Equal(3, Split(contenido, "##@*@##").Length)
        Assert.Contains(i & "_OLAS_0_alt3#@#True", contenido)

        ' Every saved value is changed so that each assertion after loading proves it came from
        ' the file.
        Ui.Run(Sub()
                   f.advEstaciones.FindNodeByName(i & "_OLAS_0_alt3").Checked = False
                   f.sldHoras.Value = 0
                   f.dtiFechaIni.Value = Now.AddDays(-1)
                   f.dtiFechaFin.Value = Now
                   f.nudMuestreo.Value = 30
               End Sub)
        ResponderDialogoFichero(ruta)
        Ui.Run(Sub() f.btnCargarConf.PerformClick())
        Ui.Run(Sub()
                   Assert.True(f.advEstaciones.FindNodeByName(i & "_OLAS_0_alt3").Checked)
                   Assert.Equal(ini, f.dtiFechaIni.Value)
                   Assert.Equal(fin, f.dtiFechaFin.Value)
                   Assert.Equal(Texto(ini), f.btnFechaIni.Text)
                   Assert.Equal(15, f.nudMuestreo.Value)
                   Assert.Equal(12, f.sldHoras.Value)
               End Sub)

        ' A file that is not a saved configuration is refused and changes nothing.
        Dim otro = IO.Path.Combine(IO.Path.GetTempPath(), "mivatia_otro.config")
        ' Text without the saved layout is refused with a message and leaves the start date at
        ' ini.
        IO.File.WriteAllText(otro, "no es una configuración")
        ResponderDialogoFichero(otro)
        Ui.Mensajes.Clear()
        Ui.Run(Sub() f.btnCargarConf.PerformClick())
        Assert.Contains(Ui.Mensajes, Function(m) m.Contains("El fichero no tiene el formato correcto"))
        Ui.Run(Sub() Assert.Equal(ini, f.dtiFechaIni.Value))
    End Sub

    <Fact>
    Public Sub SeleccionFechasYVentanas_VuelvenTrasReiniciar()
        Dim f As Form1 = Nothing
        Principal(f)
        ' Known start: only MMB03_A saved, so it is station 0 after the restart, and no window layout.
        Ui.Run(Sub()
                   ' With one saved key, MMB03_A is station 0 after the restart, and clearing the
                   ' window list means no layout is restored the first time.
                   Ui.Ajustes.ClavesEstaciones = "MMB03_A" & vbTab & "101"
                   lstFormsPropiedades.Clear()
               End Sub)
        Dim i = Reiniciar(f)
        Assert.Equal(0, i)
        Dim ini = New Date(2026, 5, 4, 10, 20, 0)
        Ui.Run(Sub() Ui.Marcar(f, i & "_METEO_0_dirviento"))
        ' Twice: the chart titles begin with a space, and the settings file must give it back.
        For vez = 1 To 2
            Dim g = f
            Ui.Run(Sub() g.sldHoras.Value = 6)
            Ui.Actualizar(g)
            Dim ventana = Graficos(g).Single()
            Assert.StartsWith(" ", ventana.Text)
            ' The second time the window opens where the cascade of the first left it.
            If vez = 2 Then Assert.Equal(New Point(5, 5), ventana.Location)
            Ui.Run(Sub()
                       g.sldHoras.Value = 0
                       g.dtiFechaIni.Value = ini
                       g.dtiFechaFin.Value = ini.AddDays(3)
                       g.nudMuestreo.Value = 25
                       Ui.Clic(g.btnOrdenarCascada)
                   End Sub)
            Ui.Mensajes.Clear()
            ' A restart must keep the same station index and raise no messages; f now holds the
            ' new Form1.
            Assert.Equal(i, Reiniciar(f))
            Assert.NotSame(g, f)
            Assert.Empty(Ui.Mensajes)
            g = f
            ' One station after the restart shows the saved key was loaded once, not added twice.
            Assert.Equal(1, Ui.Run(Function() EstacionMMB03.Length))
            Ui.Run(Sub()
                       Assert.True(g.advEstaciones.FindNodeByName(i & "_METEO_0_dirviento").Checked)
                       Assert.Equal(ini, g.dtiFechaIni.Value)
                       Assert.Equal(Texto(ini.AddDays(3)), g.btnFechaFin.Text)
                       Assert.Equal(25, g.nudMuestreo.Value)
                       ' 25 minutes give 25 × 60 × 1000 = 1500000 ms.
                       Assert.Equal(25 * 60 * 1000, g.tmrRecargar.Interval)
                       Assert.Contains("MMB03_A", Ui.Ajustes.ClavesEstaciones)
                       ' The saved layout begins with the window title, leading space included.
                       Assert.StartsWith(ventana.Text, Ui.Ajustes.ConfigFormsMDI)
                   End Sub)
        Next
    End Sub

    <Fact>
    Public Sub ExportarDatosDelSensorMarcado()
        Dim f As Form1 = Nothing
        Dim i = Principal(f)
        Dim ruta = IO.Path.Combine(IO.Path.GetTempPath(), "mivatia_olas.csv")
        IO.File.Delete(ruta)
        ' Rows are hourly at hh:00: from half past, ten hours back, to half past this hour gives ten rows.
        Dim hora = New Date(Now.Year, Now.Month, Now.Day, Now.Hour, 30, 0)
        Ui.Run(Sub()
                   f.sldHoras.Value = 0
                   f.dtiFechaIni.Value = hora.AddHours(-10)
                   f.dtiFechaFin.Value = hora
                   Ui.Marcar(f, i & "_OLAS")
               End Sub)
        ' btnExportarBBDD asks for the file name and then calls Recopilar_Datos_BBDD with it.
        Dim recopilar = GetType(Form1).GetMethod("Recopilar_Datos_BBDD", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Ui.Mensajes.Clear()
        Ui.Boton = "btnUno"
        Assert.True(Ui.Run(Function() CBool(recopilar.Invoke(f, {ruta}))))
        Assert.Contains(Ui.Mensajes, Function(m) m.StartsWith("Se procederá a exportar el sensor: OLAS de la MMB03_A"))
        Dim lineas = IO.File.ReadAllLines(ruta).Where(Function(l) l <> "").ToArray()
        ' The first line holds the start, the end plus 59 seconds and the alias, each followed by
        ' a tab, all dates in the "G" format.
        Assert.Equal(Format(hora.AddHours(-10), "G") & vbTab & Format(hora.AddSeconds(59), "G") & vbTab & "MMB03_A" & vbTab, lineas(0))
        ' The second line is the header; its trailing tab is trimmed before counting columns.
        Dim columnas = lineas(1).TrimEnd(CChar(vbTab)).Split(CChar(vbTab))
        Assert.Equal("numfilaOLAS", columnas(0))
        ' Leaving out the range and header lines leaves one line per hourly row.
        Assert.Equal(10, lineas.Length - 2)
        Assert.All(lineas.Skip(2), Sub(l) Assert.Equal(columnas.Length, l.TrimEnd(CChar(vbTab)).Split(CChar(vbTab)).Length))
        ' The fourth column carries "101", the key MMB03_A was added with.
        Assert.All(lineas.Skip(2), Sub(l) Assert.Equal("101", l.Split(CChar(vbTab))(3)))

        ' Nothing checked: nothing to export.
        Ui.Run(Sub() f.advEstaciones.FindNodeByName(i & "_OLAS").Checked = False)
        Ui.Mensajes.Clear()
        Assert.False(Ui.Run(Function() CBool(recopilar.Invoke(f, {ruta}))))
        Assert.Contains(Ui.Mensajes, Function(m) m.Contains("No ha seleccionado ningún sensor"))
    End Sub

End Class
