Imports MivaTia
Imports DevComponents.DotNetBar.Metro.ColorTables

''' <summary>Station summary, desktop theme, images and viewer, messages.</summary>
Public Class VentanasTests

    ''' <summary>
    ''' Matches the submenu item by its displayed Text. First throws if no item has that text, so a
    ''' missing station fails the test at this point. The item comes back as Object so Ui.Clic can
    ''' call its DoClick by reflection.
    ''' </summary>
    Private Shared Function Elemento(boton As DevComponents.DotNetBar.ButtonItem, texto As String) As Object
        Return boton.SubItems.Cast(Of Object).First(Function(i) i.Text = texto)
    End Function

    ''' <summary>The user double-clicks the thumbnail of the row.</summary>
    Private Shared Sub AbrirFoto(im As frmImagenes, fila As Integer)
        ' The current cell is moved to the thumbnail before the event is raised, so the grid's
        ' current row matches the row in the event arguments, as it does after a real
        ' double-click.
        im.dgvImagenes.CurrentCell = im.dgvImagenes.Item("cImgMini", fila)
        ' OnCellDoubleClick is protected, so it is invoked by reflection. This fires the grid's
        ' CellDoubleClick handlers with the cImgMini column index and the given row.
        GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
            .Invoke(im.dgvImagenes, {New DataGridViewCellEventArgs(im.dgvImagenes.Columns("cImgMini").Index, fila)})
    End Sub

    ' ---------------------------------------------------------------- 17: resumen de estación

    <Fact>
    Public Sub ResumenDeEstacion_UltimaFilaYConfiguracion()
        ' Principal adds MMB03_A only when its item is missing from btnAddEstacion. The tests
        ' therefore share one Form1 and can run in any order.
        Dim f = Ui.Principal("MMB03_A", "101")
        Ui.Run(Sub()
                   ' The station's item under btnAddEstacion opens the summary as an MDI child,
                   ' which is then found by its title.
                   Ui.Clic(Elemento(f.btnAddEstacion, "MMB03_A"))
                   ' Single fails on zero matches and on two or more, so this also checks that
                   ' exactly one summary window is open.
                   Dim r = f.MdiChildren.OfType(Of frmResumenInfo).Single(Function(x) x.Text = "Resumen informativo de la Estación: MMB03_A")
                   ' Latest MMB03_datos row of station 101 (the current hour): h = 0 in the test rows.
                   Assert.Equal(" Latitud: 43º 30.500` N,   Longitud: 8º 20.110` O", r.lblLatLong.Text)
                   Assert.Equal("Carga de batería: 80 %", r.lblCargaBateria.Text)
                   ' Concatenating the Double 1.2 uses the current culture, so the expected text
                   ' reads "Consumo: 1.2 ." or "Consumo: 1,2 ." by the same rule the form's label
                   ' text is compared against.
                   Assert.Equal("Consumo: " & 1.2 & " .", r.lblConsumo.Text)
                   ' ADCP, CTD and wave configuration.
                   Assert.Equal("Blanking: 0.5 m.", r.LabelX2.Text)
                   Assert.Equal("Tamaño de celda: 4 m.", r.LabelX8.Text)
                   Assert.Equal("Velocidad: cm/s", r.LabelX12.Text)
                   Assert.Equal("Temperatura: ºC", r.LabelX16.Text)
                   Assert.Equal("Tiempo de promedio: 30 minutos", r.LabelX35.Text)
                   Assert.Equal("Periodo máximo: 25 s.", r.LabelX40.Text)
                   ' The same item again brings that window forward instead of opening another.
                   Ui.Clic(Elemento(f.btnAddEstacion, "MMB03_A"))
                   ' After the second click the count of windows with this title is still one.
                   Assert.Single(f.MdiChildren.OfType(Of frmResumenInfo).Where(Function(x) x.Text = r.Text))
                   ' The summary is closed so later tests that look up MDI children of the shared
                   ' Form1 do not find it.
                   r.Close()
               End Sub)
    End Sub

    ' ---------------------------------------------------------------- 18: tema de escritorio

    <Fact>
    Public Sub TemaElegido_AplicadoAlVolverAArrancar()
        Dim f = Ui.Principal("MMB03_A", "101")
        ' The four theme settings are saved here and written back in Finally, so the theme chosen
        ' by this test does not leak into other tests or the saved settings.
        Dim antes = Ui.Run(Function() New Object() {Ui.Ajustes.setNameColor, Ui.Ajustes.setBaseColor, Ui.Ajustes.setCanvasColor, Ui.Ajustes.setManagerStyle})
        Try
            ' Comparing through ToArgb matches only the packed colour value. For example,
            ' FromArgb(33, 115, 70) gives 0xFF217346, whatever name or known-colour state either
            ' side carries.
            Dim verde = Color.FromArgb(33, 115, 70)
            Ui.Run(Sub()
                       Ui.Clic(f.btnConfEscritorio)
                       Dim t = f.MdiChildren.OfType(Of frmTemaEscritorio).Single()
                       Assert.Contains("Green", t.cmbColor.Items.Cast(Of Object).Select(Function(o) o.ToString))
                       ' Index 1 of cmbEstilo is the choice the assertions below expect to store
                       ' eStyle.Metro.
                       t.cmbEstilo.SelectedIndex = 1
                       t.cmbColor.Text = "Green"
                       t.btnAceptar.PerformClick()
                       ' The choice is applied to the open window and stored in the settings as
                       ' soon as Aceptar is pressed.
                       Assert.Equal(verde.ToArgb, f.Metro.BackColor.ToArgb)
                       Assert.Equal("Green", Ui.Ajustes.setNameColor)
                       Assert.Equal(verde.ToArgb, Ui.Ajustes.setBaseColor.ToArgb)
                       Assert.Equal(DevComponents.DotNetBar.eStyle.Metro, Ui.Ajustes.setManagerStyle)
                       ' A new start of the main window: the default style first, then Form1's Load.
                       f.Close()
                       ' The old window's StyleManager1 is set back to the first predefined theme.
                       ' The green checked after g.Show then has to come from the saved settings
                       ' applied during Load.
                       f.StyleManager1.MetroColorParameters = MetroColorGeneratorParameters.GetAllPredefinedThemes()(0)
                       Dim g = Ui.Formularios.Form1
                       Assert.NotSame(f, g)
                       g.Show()
                       Assert.Equal(verde.ToArgb, g.StyleManager1.MetroColorParameters.BaseColor.ToArgb)
                       Assert.Equal(verde.ToArgb, g.Metro.BackColor.ToArgb)
                       ' Load also refreshes the module-level colour constant, not only the
                       ' controls.
                       Assert.Equal(verde.ToArgb, ModConstantes.CTE_COLOR_UNIVERSO.ToArgb)
                   End Sub)
        Finally
            ' This runs even when an assertion above fails. Save persists the restored values.
            Ui.Run(Sub()
                       Ui.Ajustes.setNameColor = antes(0)
                       Ui.Ajustes.setBaseColor = antes(1)
                       Ui.Ajustes.setCanvasColor = antes(2)
                       Ui.Ajustes.setManagerStyle = antes(3)
                       Ui.Ajustes.Save()
                   End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub Tradicional_SinGamaConocida_GuardaEstiloYDejaLosColores()
        Dim f = Ui.Principal("MMB03_A", "101")
        Dim antes = Ui.Run(Function() New Object() {Ui.Ajustes.setNameColor, Ui.Ajustes.setBaseColor, Ui.Ajustes.setCanvasColor, Ui.Ajustes.setManagerStyle})
        Try
            Ui.Run(Sub()
                       Ui.Ajustes.setNameColor = "Red"
                       ' The theme window is opened directly as an MDI child of f instead of
                       ' through btnConfEscritorio.
                       Dim t As New frmTemaEscritorio With {.MdiParent = f}
                       t.Show()
                       t.cmbEstilo.SelectedIndex = 0
                       ' This text matches no entry of cmbColor, so the colour part has no known
                       ' theme to apply.
                       t.cmbColor.Text = "No es un tema"
                       t.btnAceptar.PerformClick()
                       Assert.Equal(DevComponents.DotNetBar.eStyle.Office2016Black, Ui.Ajustes.setManagerStyle)
                       Assert.Equal(DevComponents.DotNetBar.eStyle.Office2016Black, f.StyleManager1.ManagerStyle)
                       ' The colour name set before the dialog is left unchanged.
                       Assert.Equal("Red", Ui.Ajustes.setNameColor)
                       t.Close()
                   End Sub)
        Finally
            Ui.Run(Sub()
                       Ui.Ajustes.setNameColor = antes(0)
                       Ui.Ajustes.setBaseColor = antes(1)
                       Ui.Ajustes.setCanvasColor = antes(2)
                       Ui.Ajustes.setManagerStyle = antes(3)
                       Ui.Ajustes.Save()
                       ' Restoring the settings does not change the running window, so its live
                       ' style is reset to Metro here.
                       f.StyleManager1.ManagerStyle = DevComponents.DotNetBar.eStyle.Metro
                   End Sub)
        End Try
    End Sub

    ' ---------------------------------------------------------------- 19: imágenes

    <Fact>
    Public Sub Imagenes_ListaVisorYGuardarJpeg()
        Dim f = Ui.Principal("MMB03_A", "101")
        ' A GUID in the name keeps each run's file separate. The file is deleted at the end.
        Dim ruta = IO.Path.Combine(IO.Path.GetTempPath(), "mivatia_foto_" & Guid.NewGuid.ToString("N") & ".jpg")
        ' Messages are cleared first so the Contains check after the block sees only this test's
        ' messages.
        Ui.Mensajes.Clear()
        Ui.Run(Sub()
                   Ui.Clic(f.btnImagenes)
                   Dim im = f.MdiChildren.OfType(Of frmImagenes).Single()
                   ' Dates first, then the station.
                   im.dtiInicio.Value = Now.AddDays(-2)
                   Ui.Clic(Elemento(im.btnEstaciones, "MMB03_A"))
                   ' Two listed pictures (estadoIMG = 1), oldest first, each with its thumbnail.
                   Assert.Equal(2, im.dgvImagenes.Rows.Count)
                   Assert.Equal("Alarma", im.dgvImagenes.Item("cMotivo", 0).Value)
                   Assert.Equal("Solicitada", im.dgvImagenes.Item("cMotivo", 1).Value)
                   Assert.Equal(New Size(70, 70), CType(im.dgvImagenes.Item("cImgMini", 0).Value, Image).Size)

                   ' Double-click on a thumbnail: the viewer with the picture.
                   AbrirFoto(im, 0)
                   Dim v = f.MdiChildren.OfType(Of frmVisor).Single()
                   Assert.StartsWith("Foto: ", v.Text)
                   ' Same checks that the viewer shows the very Image object held in the cImg cell
                   ' of that row.
                   Assert.Same(im.dgvImagenes.Item("cImg", 0).Value, v.pbox.Image)
                   Assert.Equal(New Size(16, 16), v.pbox.Image.Size)

                   ' Guardar Foto: the file dialog is answered with a file name, as a user types it.
                   im.dgvImagenes.Rows(0).Selected = True
                   ' The Save dialog runs a modal loop inside Ui.Clic, and this UI-thread timer
                   ' ticks during that loop. It stops itself on the first match so the name is not
                   ' typed twice.
                   Dim t As New Windows.Forms.Timer With {.Interval = 300}
                   AddHandler t.Tick, Sub()
                                          For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
                                              If d.Text = "Save an Image File" Then
                                                  t.Stop()
                                                  ' The exact-type check skips ComboBox subclasses.
                                                  ' Excluding the "JPeg Image" filter text leaves the
                                                  ' file-name box.
                                                  d.Controls.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.Text <> "JPeg Image").Text = ruta
                                                  d.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                                              End If
                                          Next
                                      End Sub
                   t.Start()
                   Ui.Clic(im.btnGuardarFoto)
                   ' Ui.Clic returns only after the dialog is closed, so the timer is no longer
                   ' needed.
                   t.Dispose()
                   v.Close()
                   im.Close()
               End Sub)
        ' The message is compared exactly as the form shows it.
        Assert.Contains("Foto guardada correctamenete.", Ui.Mensajes)
        ' Image.FromFile keeps the file locked until disposal. Using releases the lock before
        ' File.Delete.
        Using img = Image.FromFile(ruta)
            ' Comparing RawFormat's Guid checks the encoding that was actually written, not the
            ' file's extension.
            Assert.Equal(Imaging.ImageFormat.Jpeg.Guid, img.RawFormat.Guid)
            Assert.Equal(New Size(16, 16), img.Size)
        End Using
        IO.File.Delete(ruta)
    End Sub

    <Fact>
    Public Sub CambioDeEstacion_CierraLosVisoresDeLaAnterior()
        ' Both stations are registered. Both calls return the same Form1, so f also carries
        ' MMB03_A.
        Dim f = Ui.Principal("MMB03_B", "102")
        Ui.Principal("MMB03_A", "101")
        Ui.Mensajes.Clear()
        Ui.Run(Sub()
                   Ui.Clic(f.btnImagenes)
                   Dim im = f.MdiChildren.OfType(Of frmImagenes).Single()
                   im.dtiInicio.Value = Now.AddDays(-2)
                   Ui.Clic(Elemento(im.btnEstaciones, "MMB03_A"))
                   AbrirFoto(im, 0)
                   ' Another station: the first station's viewers close and leave the list.
                   Ui.Clic(Elemento(im.btnEstaciones, "MMB03_B"))
                   Assert.Empty(f.MdiChildren.OfType(Of frmVisor))
                   ' btnVentanasActivas lists the open viewers, so it must be empty once they are
                   ' closed.
                   Assert.Empty(im.btnVentanasActivas.SubItems)
                   im.Close()
               End Sub)
        ' The switch must happen without any dialog.
        Assert.Empty(Ui.Mensajes)
    End Sub

    <Fact>
    Public Sub DosVentanasDeImagenes_FotoCerradaSeAbreOtraVez()
        Dim f = Ui.Principal("MMB03_A", "101")
        Ui.Mensajes.Clear()
        Ui.Run(Sub()
                   Ui.Clic(f.btnImagenes)
                   ' Two clicks give two independent picture windows, and each lists the same
                   ' station.
                   Ui.Clic(f.btnImagenes)
                   For Each w In f.MdiChildren.OfType(Of frmImagenes)
                       w.dtiInicio.Value = Now.AddDays(-2)
                       Ui.Clic(Elemento(w.btnEstaciones, "MMB03_A"))
                   Next
                   ' Each window opens a photo; both viewers are closed and the photos opened again.
                   Dim ims = f.MdiChildren.OfType(Of frmImagenes).ToList()
                   AbrirFoto(ims(0), 0)
                   ' Row 1 in the second window means the two viewers show different photos.
                   AbrirFoto(ims(1), 1)
                   For Each v In f.MdiChildren.OfType(Of frmVisor).ToList()
                       v.Close()
                   Next
                   AbrirFoto(ims(0), 0)
                   AbrirFoto(ims(1), 1)
                   Assert.Equal(2, f.MdiChildren.OfType(Of frmVisor).Count)
                   ' Each window ends with exactly one active-viewer entry, so closed viewers were
                   ' dropped and not listed twice.
                   Assert.All(ims, Sub(w) Assert.Single(w.btnVentanasActivas.SubItems))
                   For Each w In f.MdiChildren.OfType(Of frmImagenes)
                       w.Close()
                   Next
               End Sub)
        Assert.Empty(Ui.Mensajes)
    End Sub

    <Fact>
    Public Sub FechaFinalAnterior_AvisaYNoLista()
        Dim f = Ui.Principal("MMB03_A", "101")
        Ui.Mensajes.Clear()
        Ui.Run(Sub()
                   Ui.Clic(f.btnImagenes)
                   Dim im = f.MdiChildren.OfType(Of frmImagenes).Single()
                   im.dtiInicio.Value = Now
                   ' The end date is two days before the start date.
                   im.dtiFin.Value = Now.AddDays(-2)
                   Ui.Clic(Elemento(im.btnEstaciones, "MMB03_A"))
                   Assert.Equal(0, im.dgvImagenes.Rows.Count)
                   im.Close()
               End Sub)
        ' Exactly one message, and no rows are listed.
        Assert.Equal({"La fecha final es anterior a la fecha inicial."}, Ui.Mensajes.ToArray)
    End Sub

    ' ---------------------------------------------------------------- 20: mensajes

    <Fact>
    Public Sub MsgBoxOni_ContestaSiYNo()
        Ui.Mensajes.Clear()
        Try
            ' Responder_Tick presses the button named by the shared Boton on every frmMetro2.
            ' Finally resets it so later dialogs are answered with btnUno.
            Ui.Boton = "btnDos"
            Assert.Equal(MsgBoxResult.No, Ui.Run(Function() ModMsgBox.MsgBoxOni("¿Desea continuar?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "")))
            Ui.Boton = "btnUno"
            Assert.Equal(MsgBoxResult.Yes, Ui.Run(Function() ModMsgBox.MsgBoxOni("¿Desea continuar?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "")))
        Finally
            Ui.Boton = "btnUno"
        End Try
        ' Each call records the dialog's body text once, in call order.
        Assert.Equal({"¿Desea continuar?", "¿Desea continuar?"}, Ui.Mensajes.ToArray)
    End Sub

    <Fact>
    Public Sub Dialogo_BotonesIconoCierreYTextoLargo()
        ' Everything here runs inside one UI-thread call with no message pumping, so the responder
        ' timer cannot press a button on these dialogs before the assertions run.
        Ui.Run(Sub()
                   ' OkCancel: "Aceptar" only; YesNo: "Si" and "No"; the icon's glyph and colour.
                   Dim d As New frmMetro2 With {.mvarCuerpo = "Texto", .mvarIcono = MsgBoxStyle.Critical, .mvarBtn = MsgBoxStyle.OkCancel}
                   d.Show()
                   Assert.Equal("Texto", d.lblCuerpo.Text)
                   Assert.Equal("Aceptar", d.btnUno.Text)
                   Assert.False(d.btnDos.Visible)
                   ' The icon is checked by comparing the Symbol string with the expected
                   ' character.
                   Assert.Equal(ChrW(&HF057).ToString, d.lblicono.Symbol)
                   d.Close()
                   d = New frmMetro2 With {.mvarCuerpo = "¿Seguro?", .mvarIcono = MsgBoxStyle.Question, .mvarBtn = MsgBoxStyle.YesNo}
                   d.Show()
                   Assert.Equal("Si", d.btnUno.Text)
                   Assert.True(d.btnDos.Visible)
                   Assert.Equal("No", d.btnDos.Text)
                   Assert.Equal(ChrW(&HF059).ToString, d.lblicono.Symbol)
                   ' Closed without a button: No, even after an earlier Yes.
                   ModMsgBox.mvarRespuestaMsgBoxOni = MsgBoxResult.Cancel
                   d.Close()
                   Assert.Equal(MsgBoxResult.No, ModMsgBox.mvarRespuestaMsgBoxOni)
               End Sub)
        ' A very long text keeps its start and its end.
        Ui.Mensajes.Clear()
        ' 6 + 50000 + 5 gives a body of 50,011 characters.
        Dim largo = "INICIO" & New String("x"c, 50000) & "FINAL"
        ' MsgBoxOni blocks on the UI thread until the responder timer presses btnUno. Mensajes
        ' receives lblCuerpo.Text, which is the text actually shown.
        Ui.Run(Function() ModMsgBox.MsgBoxOni(largo, MsgBoxStyle.Information, MsgBoxStyle.OkCancel, ""))
        Assert.StartsWith("INICIO", Ui.Mensajes(0))
        Assert.Contains(" [...] ", Ui.Mensajes(0))
        Assert.EndsWith("FINAL", Ui.Mensajes(0))
        ' The shown text keeps its start and end joined by " [...] " and stays under 300
        ' characters.
        Assert.True(Ui.Mensajes(0).Length < 300)
    End Sub

End Class
