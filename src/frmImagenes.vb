' Lets the user pick a station and a minute-precise date range, reads that station's registered
' photos from the Imagenes_Registro table, and lists them in dgvImagenes with a 70x70 thumbnail
' and the full picture per row. Picking a station in btnEstaciones sets mvarIndEst and
' mvarIdEstacion, closes the photo windows of the previous station and reloads the grid.
' Double-clicking an image cell opens an frmVisor MDI child of Form1 whose title identifies the
' photo and whose Tag holds mvarIndEst. Each title is kept in lstVentanas and in the
' btnVentanasActivas drop-down. Closing the form or switching station closes the viewers tagged
' with the current station index.
Imports DevComponents.DotNetBar
Imports MySql.Data.MySqlClient
Imports System.ComponentModel ' Añadido nuevo para cerrar ventanas no usadas

Public Class frmImagenes

    ''' <summary>
    ''' Set in Load and joined with " HH:mm" in every date display and picker format, so seconds
    ''' never appear; it is empty before Load runs.
    ''' </summary>
    Private sg As String = "" ' Quita el segundo y milisegundo

    ''' <summary>
    ''' Station ID used in the query's idMMB03 filter; it stays -1 until a station menu item is
    ''' clicked.
    ''' </summary>
    Private mvarIdEstacion As Integer = -1
    ''' <summary>
    ''' Also stored in each viewer window's Tag, which is how Cerrar_subVentantas_Actuales tells
    ''' which windows belong to the current station.
    ''' </summary>
    Public mvarIndEst As Integer = -1 ' Lleva el indice del tag de la estacion en la Lista de estructuras EstacionMMB03(i)

    ''' <summary>
    ''' Sorted set of viewer titles; its key order gives the position at which each title's item is
    ''' inserted into btnVentanasActivas. It is Nothing until the first viewer opens.
    ''' </summary>
    Public lstVentanas As SortedList
    Public mvarHaPasadoPorLoad As Boolean = False

    ''' <summary>
    ''' While True, SizeChanged ignores events, so size changes made by code do not run the resize
    ''' logic.
    ''' </summary>
    Public mvarActualizandoPropiedadesPorCodigo As Boolean = False
    ''' <summary>
    ''' Passed with the form to Forms_SizeChanged, together with mvarPosAntesMinimizar.
    ''' </summary>
    Public mvarSizeAntesMinimizar As Point = New Point(840, 520)
    Public mvarPosAntesMinimizar As Point = New Point(10, 10)

    Private Sub frmImagenes_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try

            ' Raised first so that any SizeChanged fired by the setup below is ignored.
            mvarActualizandoPropiedadesPorCodigo = True
            sg = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern ' Quita el segundo y milisegundo
            ' For a short date pattern such as dd/MM/yyyy the pickers show "dd/MM/yyyy HH:mm",
            ' hiding seconds.
            dtiInicio.CustomFormat = sg & " HH:mm"
            dtiFin.CustomFormat = sg & " HH:mm"
            dtiInicio.Value = Now()
            dtiFin.Value = Now()
            ' The buttons, not the pickers, show the chosen dates; they are refreshed again when a
            ' picker popup closes.
            btnFechaIni.Text = Format(dtiInicio.Value, sg & " HH:mm")
            btnFechaFin.Text = Format(dtiFin.Value, sg & " HH:mm")
            Normalizar_TemaMetro_DataGridView(dgvImagenes)
            IncluirEnBoton_EstacionesExistentes()
            Me.TitleText = Me.Text
            MyBase.BackColor = CTE_COLOR_UNIVERSO
            mvarActualizandoPropiedadesPorCodigo = False

        Catch ex As Exception
            ' Cleared here too, so a failed Load does not leave resize handling switched off.
            mvarActualizandoPropiedadesPorCodigo = False
            MsgBoxOni(ex.Message, vbCritical, vbOKCancel, "")
        End Try
    End Sub
    Private Sub frmImagenes_SizeChanged(sender As System.Object, e As System.EventArgs) Handles Me.SizeChanged
        Try

            ' This skips sizing events raised inside InitializeComponent, before the window has
            ' its place in Form1.
            If sender.Parent Is Nothing Then Exit Sub
            ' Re-entry guard: a size change raised while Forms_SizeChanged runs returns here
            ' instead of recursing.
            If mvarActualizandoPropiedadesPorCodigo Then Exit Sub
            mvarActualizandoPropiedadesPorCodigo = True
            Forms_SizeChanged(Me, mvarSizeAntesMinimizar, mvarPosAntesMinimizar)


            mvarActualizandoPropiedadesPorCodigo = False

        Catch ex As Exception
            ' Reset so later resizes are still handled; the error itself is dropped silently.
            mvarActualizandoPropiedadesPorCodigo = False
        End Try
    End Sub
    ''' <summary>
    ''' Copies each sub-item of Form1.btnAddEstacion (Name, Text and Tag) into btnEstaciones and
    ''' wires it to SubMenu_Estaciones_Click. It runs from Load; a second call would add the items
    ''' again.
    ''' </summary>
    Private Sub IncluirEnBoton_EstacionesExistentes()
        Try

            ' Incluye entre los botones las estaciones del EEPP
            '
            For i As Integer = 0 To Form1.btnAddEstacion.SubItems.Count - 1
                Dim nuevoItem As New DevComponents.DotNetBar.ButtonItem(Form1.btnAddEstacion.SubItems(i).Name, Form1.btnAddEstacion.SubItems(i).Text)
                ' Aunque no puede verse. La propiedad TAG de los items secundarios lleva el Alias de la estacion
                nuevoItem.Tag = Form1.btnAddEstacion.SubItems(i).Tag
                AddHandler nuevoItem.Click, AddressOf SubMenu_Estaciones_Click
                With btnEstaciones
                    ' Draws a separator before every station item.
                    nuevoItem.BeginGroup = True
                    .SubItems.Add(nuevoItem)
                End With
            Next

        Catch ex As Exception
            MsgBoxOni(ex.Message, vbCritical, vbOKCancel, "")
        End Try
    End Sub
    ''' <summary>
    ''' The clicked item's Name must equal an EstacionMMB03 alias; if none matches, nothing changes
    ''' and the popup just closes.
    ''' </summary>
    Private Sub SubMenu_Estaciones_Click(sender As Object, e As EventArgs)
        Try

            ' Pone el texto del boton desplegable
            ' Activa la estacion correspondiente al botón pulsado.
            If Not IsNothing(EstacionMMB03) Then
                For i As Integer = 0 To EstacionMMB03.Count - 1
                    ' Busca el Indice de la Matriz EstacionMMB03() que hay que sacar
                    '
                    If EstacionMMB03(i).MMB03_Alias = sender.name Then
                        btnEstaciones.Text = EstacionMMB03(i).MMB03_Alias
                        ' Must run before mvarIndEst changes, because windows are matched on Tag =
                        ' mvarIndEst; afterwards the old station's windows could no longer be
                        ' found.
                        Cerrar_subVentantas_Actuales()
                        mvarIndEst = i
                        mvarIdEstacion = EstacionMMB03(i).MMB03_ID
                        ' Uses the dates currently in the pickers, so a new range is applied when
                        ' a station is chosen.
                        Cargar_Imagenes_Disponibles()
                        Exit For
                    End If
                Next
            End If
            btnEstaciones.ClosePopup()

        Catch ex As Exception
            MsgBoxOni(ex.Message, vbCritical, vbOKCancel, "")
        End Try
    End Sub
    Private Sub Cargar_Imagenes_Disponibles()
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim tablaIMG As New DataTable
            If Not IsDate(dtiInicio.Value) Or Not IsDate(dtiFin.Value) Then
                MsgBoxOni("Las fechas no son válidas. No se puede continuar.", vbExclamation, vbOKCancel, "")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' Equal dates are accepted: start and end widen to seconds 0 and 59 below, so the
            ' range covers that one minute.
            If dtiFin.Value < dtiInicio.Value Then
                MsgBoxOni("La fecha final es anterior a la fecha inicial.", vbExclamation, vbOKCancel, "")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' Only rows with estadoIMG = 1 are read, oldest first. The placeholders @fecha1 and
            ' @fecha2 pair with the two dates handed to ObtenerTabla_EntreFechas.
            Dim SQLstring As String = "SELECT datetimeIMG, dataIMG, motivoIMG, direccionIMG FROM Imagenes_Registro WHERE " &
                " (@fecha1 <= datetimeIMG AND datetimeIMG <= @fecha2)" &
                " AND (idMMB03 = '" & mvarIdEstacion & "')" &
                " AND (estadoIMG = 1)" &
                " ORDER BY datetimeIMG"
            ' Whole-minute bounds: a start of 10:15 becomes 10:15:00 and an end of 10:20 becomes
            ' 10:20:59, so photos taken during the last shown minute are included.
            Dim fechaIni As DateTime = New DateTime(dtiInicio.Value.Year, dtiInicio.Value.Month, dtiInicio.Value.Day, dtiInicio.Value.Hour, dtiInicio.Value.Minute, 0)
            Dim fechaFin As DateTime = New DateTime(dtiFin.Value.Year, dtiFin.Value.Month, dtiFin.Value.Day, dtiFin.Value.Hour, dtiFin.Value.Minute, 59)
            Dim da As New MySql.Data.MySqlClient.MySqlDataAdapter
            ' The grid is refilled only when the read succeeds; otherwise it keeps its previous
            ' rows.
            If ObtenerTabla_EntreFechas(SQLstring, da, tablaIMG, fechaIni, fechaFin) Then
                Rellenar_dgvImagenes(tablaIMG)
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBoxOni(ex.Message, vbCritical, vbOKCancel, "")
        End Try
    End Sub
    ''' <summary>
    ''' Grid row i mirrors table row i because the grid is cleared first and one row is added per
    ''' record.
    ''' </summary>
    Private Sub Rellenar_dgvImagenes(ByVal dtImg As DataTable)
        Try

            ' Inserta aqui los datos de dtImg en dgvImagenes
            dgvImagenes.Rows.Clear()
            For i As Integer = 0 To dtImg.Rows.Count - 1
                dgvImagenes.Rows.Add(1)
                ' 90 pixels leaves room for the 70x70 thumbnail.
                dgvImagenes.Rows(dgvImagenes.Rows.Count - 1).Height = 90
                If Not IsDBNull(dtImg.Rows(i).Item("datetimeIMG")) Then
                    dgvImagenes.Item("cFecha_Hora", i).Value = Format(dtImg.Rows(i).Item("datetimeIMG"), sg & " HH:mm")  ' Quita el segundo y milisegundo
                Else
                    dgvImagenes.Item("cFecha_Hora", i).Value = ""
                End If
                If Not IsDBNull(dtImg.Rows(i).Item("motivoIMG")) Then
                    ' Code 1 shows "Solicitada", 2 "Alarma", 3 "Intrusión"; any other value leaves
                    ' the cell empty.
                    dgvImagenes.Item("cMotivo", i).Value = ""
                    If dtImg.Rows(i).Item("motivoIMG") = 1 Then dgvImagenes.Item("cMotivo", i).Value = "Solicitada"
                    If dtImg.Rows(i).Item("motivoIMG") = 2 Then dgvImagenes.Item("cMotivo", i).Value = "Alarma"
                    If dtImg.Rows(i).Item("motivoIMG") = 3 Then dgvImagenes.Item("cMotivo", i).Value = "Intrusión"
                Else
                    dgvImagenes.Item("cMotivo", i).Value = ""
                End If
                If IsDBNull(dtImg.Rows(i).Item("direccionIMG")) Then
                    dgvImagenes.Item("cDirecion", i).Value = ""
                Else
                    dgvImagenes.Item("cDirecion", i).Value = dtImg.Rows(i).Item("direccionIMG")
                End If
                ' The same bytes are decoded twice: a thumbnail for display and the full bitmap
                ' kept in cImg for the viewer and for saving. With no data both image cells keep
                ' their defaults.
                If Not System.DBNull.Value.Equals(dtImg.Rows(i).Item("dataIMG")) Then
                    dgvImagenes.Item("cImgMini", i).Value = Recuperar_Imagen(dtImg.Rows(i).Item("dataIMG"), 0, True)
                    dgvImagenes.Item("cImg", i).Value = Recuperar_Imagen(dtImg.Rows(i).Item("dataIMG"), 0, False)
                End If
            Next

            ' The grid is only made visible here and is not hidden again when a later search
            ' returns nothing.
            If dgvImagenes.Rows.Count > 0 Then
                dgvImagenes.Visible = True
            End If

        Catch ex As Exception
            MsgBoxOni(ex.Message, vbCritical, vbOKCancel, "")
        End Try
    End Sub
    Public Function ThumbnailCallback() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Encodes the bitmap as JPEG bytes. With no declared return type it can return either the byte
    ''' array or DBNull.Value when encoding fails.
    ''' </summary>
    Public Function Exportar_Miniatura(ByVal bm As Bitmap)
        Dim ms As New IO.MemoryStream
        Try
            bm.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
            Return ms.ToArray
        Catch
            Return DBNull.Value
        End Try
    End Function
    ''' <summary>
    ''' Copies the bytes into a memory stream and decodes them. With GenerarMiniatura the decoded
    ''' original is disposed and a 70x70 copy is returned; otherwise the bitmap is returned with its
    ''' stream left open, as GDI+ needs. On any error a message is shown and Nothing is returned,
    ''' leaving that grid cell empty.
    ''' </summary>
    Public Function Recuperar_Imagen(ByVal data As Byte(), ByVal offset As Integer, ByVal GenerarMiniatura As Boolean) As Bitmap
        Try

            Dim ms As New IO.MemoryStream
            ' Read the foto binary from the DB, if any
            ms = New IO.MemoryStream()
            ms.Write(data, 0, data.Length)
            ' 4) however we need the data as an Image object. The Bitmap 
            '    constructor will create an image from the supplied stream.
            Dim bm As New Bitmap(ms) ' the memory stream must be kept open 
            ' for the lifetime of the bitmap!
            ' For large images you should return a dispose()-able copy of the image
            ' from a using() block instead! This way the large original image will 
            ' be disposed directly after the thumbnail has been created.
            ' Here we just return the original bitmap to keep it simple.
            If GenerarMiniatura Then
                Using bm
                    ' Scaled to exactly 70x70 whatever the aspect ratio, so non-square photos are
                    ' stretched.
                    Return New Bitmap(bm, 70, 70)
                End Using
            Else
                Return bm
            End If
        Catch ex As Exception
            MsgBoxOni("Error en Recuperar miniatura. Error:" & ex.Message, vbCritical, vbOKCancel, "")
            Return Nothing
        End Try
    End Function
    ' #############################
    ' ### CALENDARIO ###
    ' 

    Private Sub btnFechaIni_Click(sender As Object, e As EventArgs) Handles btnFechaIni.Click
        Try
            ' Panel and grid go behind so the picker's drop-down calendar shows above them;
            ' Alt+Down then opens the calendar of the focused picker, which is why focus is set
            ' first.
            pnlFondo.SendToBack()
            dgvImagenes.SendToBack()
            dtiInicio.Focus()
            SendKeys.Send("%{DOWN}")
        Catch ex As Exception

        End Try
    End Sub
    Private Sub btnFechaFin_Click(sender As Object, e As EventArgs) Handles btnFechaFin.Click
        Try
            pnlFondo.SendToBack()
            dgvImagenes.SendToBack()
            dtiFin.Focus()
            SendKeys.Send("%{DOWN}")
        Catch ex As Exception

        End Try
    End Sub
    Private Sub dtiInicio_PopupClose(sender As Object, e As EventArgs) Handles dtiInicio.PopupClose
        Try
            ' Button text follows the picker only once its popup closes.
            btnFechaIni.Text = Format(dtiInicio.Value, sg & " HH:mm") ' Quita el segundo y milisegundo
            MetroShell1.Refresh()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub dtiFin_PopupClose(sender As Object, e As EventArgs) Handles dtiFin.PopupClose
        Try
            btnFechaFin.Text = Format(dtiFin.Value, sg & " HH:mm") ' Quita el segundo y milisegundo
            MetroShell1.Refresh()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub frmImagenes_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try

            ' Centres the pickers on the form: a width of 840 gives x = 420, dtiInicio.Left = 222
            ' and dtiFin.Left = 560.
            Dim x As Integer = MyBase.Width / 2 ' central
            '
            dtiInicio.Left = x - 198
            dtiFin.Left = x - 190 + 330
            MetroShell1.Refresh()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub dgvImagenes_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvImagenes.CellDoubleClick
        Call Mostrar_Imagen_Visor()
    End Sub
    Private Sub Mostrar_Imagen_Visor()
        Try
            ' With no current cell this throws, and the catch shows the message.
            Dim iCol As Integer = dgvImagenes.CurrentCell.ColumnIndex
            Dim iRow As Integer = dgvImagenes.CurrentRow.Index
            ' Only columns whose header contains "Imagen" open a viewer; double-clicks on date,
            ' motive or direction do nothing.
            If InStr(dgvImagenes.Columns(iCol).HeaderText, "Imagen") > 0 Then
                Dim imgFoto As Image = dgvImagenes.Item("cImg", iRow).Value
                ' The title is how the window is identified. It is matched here to reuse an open
                ' window, and it is searched for "Foto: " when closing. The row number keeps apart
                ' photos with the same minute and direction.
                Dim Titulo As String = "Foto: " & dgvImagenes.Item("cFecha_Hora", iRow).Value & " : " & dgvImagenes.Columns(iCol).HeaderText & " Dirección: " & dgvImagenes.Item("cDirecion", iRow).Value & " (" & iRow + 1 & ")"
                For Each Frm As Form In Form1.MdiChildren
                    If Frm.Text = Titulo Then
                        Frm.Activate()
                        Exit Sub
                    End If
                Next
                ' A new viewer is created only when no MDI child already has this title.
                Dim otraVentana As New frmVisor
                otraVentana.MdiParent = Form1
                otraVentana.Text = Titulo
                ' Read back by Cerrar_subVentantas_Actuales to close this station's viewers.
                otraVentana.Tag = mvarIndEst
                otraVentana.Show()
                ' Sized after Show to the photo plus frame: a 640x480 photo gives a 656x518
                ' window.
                otraVentana.Width = imgFoto.Width + 16
                otraVentana.Height = imgFoto.Height + 38
                otraVentana.pbox.SizeMode = PictureBoxSizeMode.AutoSize
                otraVentana.pbox.Image = imgFoto
                ' AutoSize is applied first, then Zoom is left in place so the picture scales when
                ' the window is resized.
                otraVentana.pbox.SizeMode = PictureBoxSizeMode.Zoom
                otraVentana.pbox.Visible = True
                Call Incluir_FormsMDI_ListaDesplegable(otraVentana.Text)
            End If

        Catch ex As Exception
            MsgBoxOni(ex.Message, vbCritical, vbOKCancel, "")
        End Try
    End Sub
    ''' <summary>
    ''' Adds a title to btnVentanasActivas in sorted position. If the title is already known, its
    ''' old item is removed and a new one inserted at the same index. List index and sub-item
    ''' position agree only while the drop-down holds exactly these titles in the same order.
    ''' </summary>
    Public Sub Incluir_FormsMDI_ListaDesplegable(ByVal NombreForm As String)
        Try

            ' When lstVentanas exists, lstVent refers to that same SortedList object, so adding to
            ' lstVent adds to lstVentanas.
            Dim lstVent As New SortedList
            If Not IsNothing(lstVentanas) Then
                lstVent = lstVentanas
            End If
            With btnVentanasActivas
                Dim nuevoItem As New DevComponents.DotNetBar.ButtonItem(NombreForm, NombreForm)
                AddHandler nuevoItem.Click, AddressOf Lista_Desplegable_FormsAbiertos_Click
                ' Example: with "Foto: A" and "Foto: C" listed, adding "Foto: B" gives it index 1,
                ' between them.
                If lstVent.ContainsKey(NombreForm) Then .SubItems.Remove(NombreForm) Else lstVent.Add(NombreForm, NombreForm)
                lstVentanas = lstVent
                Dim Indice As Integer = lstVent.IndexOfKey(NombreForm)
                nuevoItem.BeginGroup = True
                .SubItems.Insert(Indice, nuevoItem)
            End With

        Catch ex As Exception
            MsgBoxOni(ex.Message, vbCritical, vbOKCancel, "")
        End Try
    End Sub
    ''' <summary>
    ''' The item's Name is the window title. A window still open with it is brought forward;
    ''' otherwise the item and its key are removed, so entries for closed windows are cleared only
    ''' when clicked.
    ''' </summary>
    Public Sub Lista_Desplegable_FormsAbiertos_Click(sender As Object, e As EventArgs)
        Try

            For Each Frm As Form In Form1.MdiChildren
                If Frm.Text = sender.name Then
                    Frm.Activate()
                    Exit Sub
                End If
            Next
            ' Si llega aqui es porque ya no hay ninguna ventana abierta asociada al boton seleccionado.
            ' Hay que eliminarlo de la lista desplegable del boton
            '
            btnVentanasActivas.SubItems.Remove(sender.name)
            lstVentanas.Remove(sender.name)

        Catch ex As Exception
            MsgBoxOni(ex.Message, vbCritical, vbOKCancel, "")
        End Try
    End Sub
    ''' <summary>
    ''' Only viewers of the station currently selected are closed.
    ''' </summary>
    Private Sub frmImagenes_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Cierra las ventanas con fotos abiertas de la estacion actual
        Cerrar_subVentantas_Actuales()
    End Sub
    Private Sub Cerrar_subVentantas_Actuales()
        Try
            ' MdiChildren returns an array, so closing windows inside the loop does not disturb
            ' it.
            For Each Frm As Form In Form1.MdiChildren
                ' Any MDI child with "Foto: " in its title and this Tag is closed, including one
                ' opened for the same station by another instance of this form.
                If InStr(Frm.Text, "Foto: ") > 0 AndAlso Frm.Tag = mvarIndEst Then
                    Frm.Close()
                End If
            Next

        Catch ex As Exception
            MsgBoxOni(ex.Message, vbCritical, vbOKCancel, "")
        End Try
    End Sub
    Private Sub btnGuardarFoto_Click(sender As Object, e As EventArgs) Handles btnGuardarFoto.Click
        Try
            ' With an empty grid the button does nothing and shows no message.
            If dgvImagenes.Rows.Count = 0 Then Exit Sub
            If dgvImagenes.SelectedRows.Count = 0 Then
                MsgBoxOni("No ha seleccionado ninguna foto.", vbInformation, vbOKCancel, "")
                Exit Sub
            End If
            ' Only the first selected row is saved.
            Dim iRow As Integer = dgvImagenes.SelectedRows.Item(0).Index
            If iRow < 0 Then
                MsgBoxOni("No ha seleccionado ninguna foto.", vbInformation, vbOKCancel, "")
                Exit Sub
            End If
            Dim sfd As New SaveFileDialog
            sfd.Filter = "JPeg Image|*.jpg"
            sfd.Title = "Save an Image File"
            sfd.ShowDialog()
            ' A cancelled dialog leaves FileName empty, so nothing is saved.
            If sfd.FileName <> "" Then
                Dim Ruta As String = sfd.FileName
                If Guardar_Imagen(iRow, Ruta) Then
                    MsgBoxOni("Foto guardada correctamenete.", vbInformation, vbOKCancel, "")
                Else
                    MsgBoxOni("Ha ocurrido un error al guardar la foto.", vbExclamation, vbOKCancel, "")
                End If
            End If
        Catch ex As Exception
            MsgBoxOni(ex.Message, vbCritical, vbOKCancel, "Error al guardar imagen (1)")
        End Try
    End Sub
    ''' <summary>
    ''' Writes the full picture of row filaSel to nombreRuta. If that cell holds no bitmap, Save
    ''' throws and False is returned.
    ''' </summary>
    Private Function Guardar_Imagen(ByVal filaSel As Integer, ByVal nombreRuta As String) As Boolean
        Try

            Dim bm As Bitmap = dgvImagenes.Item("cImg", filaSel).Value
            Dim ms As New IO.MemoryStream
            ' Saved as JPEG, whatever the format of the picture in the database.
            bm.Save(nombreRuta, System.Drawing.Imaging.ImageFormat.Jpeg)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
