Imports MivaTia
Imports DevComponents.DotNetBar.SuperGrid

''' <summary>The results grid (frmSuperGridResultados) opened from Form1's btnSuperGrid.</summary>
Public Class ResultadosTests

    ''' <summary>btnSuperGrid, then the station picked from btnEstaciones over the given range (with the window's
    ''' automatic update switched on if asked); waits for the grid.</summary>
    Private Shared Function AbrirConDatos(f As Form1, desde As Date, hasta As Date, Optional automatica As Boolean = False) As frmSuperGridResultados
        Dim g = Ui.Run(Function()
                           Ui.Clic(f.btnSuperGrid)
                           Dim nuevo = f.MdiChildren.OfType(Of frmSuperGridResultados).Last()
                           nuevo.dtiInicio.Value = desde
                           nuevo.dtiFin.Value = hasta
                           If automatica Then nuevo.swOnOff.Value = True
                           Ui.Clic(nuevo.btnEstaciones.SubItems.Cast(Of Object).First(Function(i) i.Text = "MMB03_A"))
                           Return nuevo
                       End Function)
        Esperar(Function() g.superGridControl1.PrimaryGrid.ColumnHeader.GroupHeaders.Count > 0)
        Return g
    End Function

    Private Shared Sub Esperar(condicion As Func(Of Boolean))
        Dim fin = Date.Now.AddSeconds(60)
        While Not Ui.Run(condicion) And Date.Now < fin
            Ui.Esperar(200)
        End While
        Assert.True(Ui.Run(condicion), "la tabla no se cargó")
    End Sub

    ''' <summary>Hourly times of station 101 in the test rows between the two dates (as the form bounds them).</summary>
    Private Shared Function HorasEnBBDD(desde As Date, hasta As Date) As Integer
        Return CInt(Ui.Run(Function() ejecutar_consulta_string("SELECT COUNT(DISTINCT datetimeMETEO) FROM METEO_datos WHERE idMMB03 = 101 AND datetimeMETEO BETWEEN '" &
                                                                Format(desde, "yyyy-MM-dd HH:mm:00") & "' AND '" & Format(hasta, "yyyy-MM-dd HH:mm:59") & "'")))
    End Function

    ''' <summary>The header colour picker of the column context menu.</summary>
    Private Shared Function Selector(g As frmSuperGridResultados) As DevComponents.DotNetBar.ColorPickerDropDown
        Return Ui.Run(Function() CType(GetType(frmSuperGridResultados).GetProperty("cpColumnHeaderDropDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(g), DevComponents.DotNetBar.ColorPickerDropDown))
    End Function

    ''' <summary>A user's click on a column or group header of the grid (middle of the element).</summary>
    Private Shared Sub Pulsar(sg As SuperGridControl, elemento As Object, boton As MouseButtons)
        Ui.Run(Sub()
                   For y = 2 To sg.Height - 20 Step 4
                       Dim xs As New List(Of Integer)
                       For x = 2 To sg.Width - 20 Step 4
                           If sg.GetElementAt(x, y) Is elemento Then xs.Add(x)
                       Next
                       If xs.Count > 0 Then
                           Dim ev As New MouseEventArgs(boton, 1, xs(xs.Count \ 2), y, 0)
                           For Each m In {"OnMouseDown", "OnMouseUp"}
                               GetType(Control).GetMethod(m, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(sg, {ev})
                           Next
                           Return
                       End If
                   Next
                   Throw New Exception("no está a la vista: " & elemento.ToString)
               End Sub)
    End Sub

    <Fact>
    Public Sub TablaGlobal_UnaFilaPorHora_ConCabecerasPorSensor()
        Dim f = Ui.Principal("MMB03_A", "101")
        Dim desde = Now.AddHours(-24), hasta = Now
        Dim g = AbrirConDatos(f, desde, hasta)
        Ui.Run(Sub()
                   Dim pg = g.superGridControl1.PrimaryGrid
                   Dim horas = pg.FlatRows.Select(Function(r) CStr(r.GetCell(0).Value)).ToList()
                   Assert.Equal(HorasEnBBDD(desde, hasta), horas.Count)
                   Assert.True(horas.Count >= 23)
                   Assert.Equal(horas.Count, horas.Distinct().Count)
                   Assert.Equal(horas.OrderByDescending(Function(h) h).ToList(), horas)
                   Dim sensores = pg.ColumnHeader.GroupHeaders.Single()
                   Assert.Equal("Información de Sensores", sensores.HeaderText)
                   Assert.Equal({"ADCP", "CTD", "OLAS", "METEO"}, sensores.GroupHeaders.Select(Function(h) h.Name).ToArray())
                   Dim ctd = sensores.GroupHeaders.First(Function(h) h.Name = "CTD")
                   Assert.Equal(6, ctd.GroupHeaders.Count)
                   ' Each group spans exactly its own columns: the CTD temperature of the four levels.
                   Dim temp = ctd.GroupHeaders.First(Function(h) h.Name = "CTDtemp")
                   Assert.Equal({"CTDtemp00001.00", "CTDtemp00005.00", "CTDtemp00010.00", "CTDtemp00020.00"},
                                Enumerable.Range(temp.StartDisplayIndex, temp.EndDisplayIndex - temp.StartDisplayIndex + 1).Select(Function(i) pg.Columns.ColumnAtDisplayIndex(i).Name).ToArray())
                   Assert.Equal("Nivel: 5.00 m.", pg.Columns("CTDtemp00005.00").HeaderText)
                   Assert.Equal("Tabla resultados global.    Estación:   MMB03_A", g.Text)
                   g.Close()
               End Sub)
    End Sub

    ''' <summary>Probes numbered from the bottom up: the CTD columns still come in depth order.</summary>
    <Fact>
    Public Sub ColumnasCTD_EnOrdenDeProfundidad_ConSondasNumeradasDesdeElFondo()
        Dim f = Ui.Principal("MMB03_A", "101")
        Try
            Ui.Sql("UPDATE CTD_datos SET idCTD = 3 - idIntCTD WHERE idMMB03 = 101")
            Dim g = AbrirConDatos(f, Now.AddHours(-6), Now)
            Ui.Run(Sub()
                       Assert.Equal({"CTDtemp00001.00", "CTDtemp00005.00", "CTDtemp00010.00", "CTDtemp00020.00"},
                                    g.superGridControl1.PrimaryGrid.Columns.Select(Function(c) c.Name).Where(Function(n) n.StartsWith("CTDtemp")).ToArray())
                       g.Close()
                   End Sub)
        Finally
            Ui.Sql("UPDATE CTD_datos SET idCTD = idIntCTD WHERE idMMB03 = 101")
        End Try
    End Sub

    ''' <summary>After the user drags the deepest level to the front of its group (the stand-in has no drag: the
    ''' column's DisplayIndex is set as the drag sets it), a right-click on the group header and a colour paint the
    ''' group's last column as shown.</summary>
    <Fact>
    Public Sub CabeceraDeGrupo_ClicDerechoTrasMoverUnaColumna_ColoreaSuUltimaColumna()
        Dim f = Ui.Principal("MMB03_A", "101")
        Dim g = AbrirConDatos(f, Now.AddHours(-6), Now)
        Dim sg = g.superGridControl1, pg = sg.PrimaryGrid, color = Selector(g)
        Dim temp = Ui.Run(Function() pg.ColumnHeader.GroupHeaders.Single().GroupHeaders.First(Function(h) h.Name = "CTD").GroupHeaders.First(Function(h) h.Name = "CTDtemp"))
        Ui.Run(Sub() pg.Columns("CTDtemp00020.00").DisplayIndex = temp.StartDisplayIndex)
        Pulsar(sg, temp, MouseButtons.Right)
        Ui.Run(Sub()
                   color.SelectedColor = Drawing.Color.Red
                   Assert.Equal("CTDtemp00010.00", pg.Columns.ColumnAtDisplayIndex(temp.EndDisplayIndex).Name)
                   Assert.Equal(Drawing.Color.Red.ToArgb, pg.Columns("CTDtemp00010.00").HeaderStyles.Default.Background.Color2.ToArgb)
                   g.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' Layouts through the form's own handlers: a coloured header and a hidden column are saved under a name
    ''' (a coloured header used to overflow on save), the basic layout clears them, the named one brings them
    ''' back, and deleting it (even the only one) removes it from the menu and the settings.
    ''' </summary>
    <Fact>
    Public Sub Disenos_GuardarAplicarYBorrar_ConCabeceraColoreada()
        Dim f = Ui.Principal("MMB03_A", "101")
        Dim anterior = Ui.Run(Function() Ui.Ajustes.ConfigSuperGrid)
        Dim responder As Windows.Forms.Timer = Nothing
        Try
            Ui.Run(Sub() Ui.Ajustes.ConfigSuperGrid = "")
            Dim g = AbrirConDatos(f, Now.AddHours(-6), Now)
            Dim sg = g.superGridControl1
            Dim pg = sg.PrimaryGrid
            Dim color = Selector(g)
            ' The name typed in the InputBox of btnGuardarConfig.
            Ui.Run(Sub()
                       responder = New Windows.Forms.Timer With {.Interval = 100}
                       AddHandler responder.Tick, Sub()
                                                      For Each d In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Text = "Guardar configuración" AndAlso x.Visible).ToList()
                                                          Dim texto = d.Controls.OfType(Of TextBox).First()
                                                          texto.Text = "Diseño prueba"
                                                          d.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                                      Next
                                                  End Sub
                       responder.Start()
                       g.cmbAcción.SelectedIndex = 0
                   End Sub)

            Pulsar(sg, Ui.Run(Function() pg.Columns("CTDtemp00001.00")), MouseButtons.Left)
            Pulsar(sg, Ui.Run(Function() pg.Columns("CTDtemp00001.00")), MouseButtons.Right)
            Ui.Run(Sub() color.SelectedColor = Drawing.Color.Red)
            Pulsar(sg, Ui.Run(Function() pg.Columns("ADCPdir00002.50")), MouseButtons.Left)
            Pulsar(sg, Ui.Run(Function() pg.Columns("ADCPdir00002.50")), MouseButtons.Right)
            Ui.Run(Sub() Ui.Clic(g.OcultarColumnas))

            Ui.Mensajes.Clear()
            Ui.Run(Sub() Ui.Clic(g.btnGuardarConfig))
            Ui.Run(Sub()
                       Assert.Empty(Ui.Mensajes)
                       Dim guardado = Ui.Ajustes.ConfigSuperGrid
                       Assert.StartsWith("Diseño prueba;", guardado)
                       Assert.Contains("#@#CTDtemp00001.00#True#", guardado)
                       Assert.Contains("#255#255#0#0#", guardado)
                       Assert.Contains("#@#ADCPdir00002.50#False#", guardado)
                       Assert.EndsWith("[CONFIGSG]", guardado)
                       Assert.Contains(g.btnImportarConfig.SubItems.Cast(Of Object), Function(i) i.Name = "Diseño prueba")

                       Ui.Clic(g.btnImportarConfig.SubItems("Configuración básica"))
                       Assert.True(pg.Columns("ADCPdir00002.50").Visible)
                       Assert.Equal(0, pg.Columns("CTDtemp00001.00").HeaderStyles.Default.Background.Color2.A)

                       Ui.Clic(g.btnImportarConfig.SubItems("Diseño prueba"))
                       Assert.False(pg.Columns("ADCPdir00002.50").Visible)
                       Assert.Equal(Drawing.Color.Red.ToArgb, pg.Columns("CTDtemp00001.00").HeaderStyles.Default.Background.Color2.ToArgb)
                       Assert.True(pg.Columns("CTDtemp00005.00").Visible)

                       Ui.Mensajes.Clear()
                       Ui.Boton = "btnUno"
                       Ui.Clic(g.btnBorrarConfig)
                       Assert.Contains("Diseño prueba", Ui.Mensajes.Single())
                       Assert.DoesNotContain("Diseño prueba", Ui.Ajustes.ConfigSuperGrid)
                       Assert.DoesNotContain(g.btnImportarConfig.SubItems.Cast(Of Object), Function(i) i.Name = "Diseño prueba")
                       g.Close()
                   End Sub)
        Finally
            Ui.Run(Sub()
                       If responder IsNot Nothing Then responder.Dispose()
                       Ui.Ajustes.ConfigSuperGrid = anterior
                       Ui.Ajustes.Save()
                   End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' Asking again for the same station: an earlier end drops the tail, a later end then fetches what follows the
    ''' rows held and merges it (no hour missing or repeated), a later start drops the rows before it, and a range
    ''' over the limit is refused.
    ''' </summary>
    <Fact>
    Public Sub MismaEstacion_AmpliarYRecortarElRango()
        Dim f = Ui.Principal("MMB03_A", "101")
        Dim t0 = Now
        Dim g = AbrirConDatos(f, t0.AddHours(-24), t0.AddHours(-12))
        Dim pg = g.superGridControl1.PrimaryGrid
        Dim Horas = Function() Ui.Run(Function() pg.FlatRows.Select(Function(r) CStr(r.GetCell(0).Value)).ToList())
        Dim Pedir = Sub(desde As Date, hasta As Date)
                        Ui.Run(Sub()
                                   g.dtiInicio.Value = desde
                                   g.dtiFin.Value = hasta
                                   Ui.Clic(g.btnEstaciones.SubItems.Cast(Of Object).First(Function(i) i.Text = "MMB03_A"))
                               End Sub)
                    End Sub
        Assert.Equal(HorasEnBBDD(t0.AddHours(-24), t0.AddHours(-12)), Horas().Count)

        Pedir(t0.AddHours(-24), t0.AddHours(-18))
        Esperar(Function() pg.FlatRows.Count = HorasEnBBDD(t0.AddHours(-24), t0.AddHours(-18)))

        Pedir(t0.AddHours(-24), t0)
        Esperar(Function() pg.FlatRows.Count = HorasEnBBDD(t0.AddHours(-24), t0))
        Ui.Esperar(500)
        Dim todas = Horas()
        Assert.Equal(HorasEnBBDD(t0.AddHours(-24), t0), todas.Count)
        Assert.Equal(todas.Count, todas.Distinct().Count)

        Pedir(t0.AddHours(-6), t0)
        Esperar(Function() pg.FlatRows.Count = HorasEnBBDD(t0.AddHours(-6), t0))
        Assert.True(Horas().All(Function(h) CDate(h) >= t0.AddHours(-6)))

        Ui.Mensajes.Clear()
        Pedir(t0.AddDays(-40), t0)
        Ui.Run(Sub()
                   Assert.Contains("El rango de fechas supera un mes. No es posible continuar.", Ui.Mensajes)
                   g.Close()
               End Sub)
    End Sub

    ''' <summary>A first load with the window's automatic update on reads up to now; a later end then adds no hour twice.</summary>
    <Fact>
    Public Sub MismaEstacion_TrasCargarHastaAhora_UnFinPosteriorNoRepiteHoras()
        Dim f = Ui.Principal("MMB03_A", "101")
        Dim t0 = Now
        Dim g = AbrirConDatos(f, t0.AddHours(-24), t0.AddHours(-12), automatica:=True)
        Dim pg = g.superGridControl1.PrimaryGrid
        Assert.Equal(HorasEnBBDD(t0.AddHours(-24), Now), Ui.Run(Function() pg.FlatRows.Count))
        Ui.Run(Sub()
                   g.swOnOff.Value = False
                   g.dtiFin.Value = Now
                   Ui.Clic(g.btnEstaciones.SubItems.Cast(Of Object).First(Function(i) i.Text = "MMB03_A"))
               End Sub)
        Ui.Esperar(2000)
        Ui.Run(Sub()
                   Dim horas = pg.FlatRows.Select(Function(r) CStr(r.GetCell(0).Value)).ToList()
                   Assert.Equal(HorasEnBBDD(t0.AddHours(-24), Now), horas.Count)
                   Assert.Equal(horas.Count, horas.Distinct().Count)
                   g.Close()
               End Sub)
    End Sub

End Class
