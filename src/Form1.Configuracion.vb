' Persists and restores the main form's configuration: the station tree layout, the layout of MDI
' child forms, the date range, the "until now" flag and the sampling time. Each layout lives in a
' dictionary that is serialised as CrLf-separated lines with fields split by "#@#". That text is
' stored in My.Settings and, on demand, in a .config file chosen through a save dialog. Loading
' reverses the format, so the field order written by the save methods must match the indices read
' back. Styles for the station tree come from the Metro style manager colours and the first tree
' node's font.
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.MapProviders

Imports System.Drawing.Text
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.IO

Imports DevComponents.DotNetBar
Imports DevComponents.AdvTree

Partial Public Class Form1
    Inherits Global.DevComponents.DotNetBar.Metro.MetroAppForm

    ''' <summary>
    ''' Builds the tree's text styles from the first node, so advEstaciones must already hold at
    ''' least one node; otherwise the indexing throws and the error is shown in a message box.
    ''' </summary>
    Public Sub Configurar_Estilos_TreeView_Estaciones()
        Try
            ' The two colour constants are captured first because the lines below read
            ' CTE_COLOR_UNIVERSO.
            ModConstantes.CTE_COLOR_UNIVERSO = StyleManager1.MetroColorParameters.BaseColor
            ModConstantes.CTE_COLOR_UNIVERSO_CONTRASTE = StyleManager1.MetroColorParameters.CanvasColor
            Me._Style_advTree_Titulo = Me.advEstaciones.Nodes.Item(0).Style
            Me.advEstaciones.Nodes.Item(0).Style.BackColor = CTE_COLOR_UNIVERSO
            Me.advEstaciones.Nodes.Item(0).Style.BackColor2 = CTE_COLOR_UNIVERSO
            ' The normal, virtual-layer and parameter styles share the title node's font and
            ' differ only in text colour: the base colour, gray and brown.
            Me._Style_advTree_Normal.Font = Me.advEstaciones.Nodes.Item(0).Style.Font
            Me._Style_advTree_Normal.TextColor = CTE_COLOR_UNIVERSO
            Me._Style_advTree_CapaVirtual.Font = Me.advEstaciones.Nodes.Item(0).Style.Font
            Me._Style_advTree_CapaVirtual.TextColor = Color.Gray
            Me._Style_advTree_Parametros.Font = Me.advEstaciones.Nodes.Item(0).Style.Font
            Me._Style_advTree_Parametros.TextColor = Color.Brown
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel)
        End Try
    End Sub

    Private Sub btnGuardarConf_Click(sender As Object, e As EventArgs) Handles btnGuardarConf.Click
        Me.Guardar_ListasConf_En_FicheroConfig()
    End Sub

    Private Sub btnCargarConf_Click(sender As Object, e As EventArgs) Handles btnCargarConf.Click
        Me.Cargar_ListasConf_Desde_FicheroConfig()
    End Sub

    ''' <summary>
    ''' Writes the same settings as the file save but produces no file; it returns without saving
    ''' anything when EstacionMMB03 is Nothing.
    ''' </summary>
    Private Sub Guardar_ListasConf_EnSettings()
        Try
            Dim fechaIni As Date
            Dim fechaFin As Date

            If IsNothing(EstacionMMB03) Then
                Exit Sub
            End If

            If Not IsNothing(lstTreeViewPropiedades) Then
                Dim strDatos As String = ""

                For cont = 0 To lstTreeViewPropiedades.Count - 1
                    ' Each entry becomes one line of four "#@#"-separated fields: the key, value
                    ' 0, and value 1 written twice.
                    strDatos = strDatos & lstTreeViewPropiedades.Keys(cont) & "#@#" & lstTreeViewPropiedades.GetValueList()(cont)(0) & "#@#" & lstTreeViewPropiedades.GetValueList()(cont)(1) & "#@#" & lstTreeViewPropiedades.GetValueList()(cont)(1) & vbCrLf
                Next

                ' Mid keeps the first Length-2 characters, dropping the final two-character CrLf
                ' so that splitting on load yields no empty last line. An empty dictionary leaves
                ' an empty string, which the loader skips.
                If strDatos <> "" Then strDatos = Mid(strDatos, 1, strDatos.Length - 2)
                My.Settings.ConfigTreeView = strDatos
                My.Settings.Save()
                ' Keeps an in-memory copy of the tree layout string exactly as it was saved.
                Me.mvarMySettingsConfigTreeView = My.Settings.ConfigTreeView
            End If

            If Not IsNothing(lstFormsMDI) Then
                Dim strDatos As String = ""

                For cont = 0 To lstFormsPropiedades.Count - 1
                    ' Each form entry has eight fields: the key, values 0 and 1, the X and Y of
                    ' the Points at positions 2 and 3, then value 4. The loader rebuilds the
                    ' Points from fields 3 to 6 with CInt.
                    strDatos = strDatos & lstFormsPropiedades.Keys(cont) & "#@#" & lstFormsPropiedades.GetValueList()(cont)(0) & "#@#" & lstFormsPropiedades.GetValueList()(cont)(1) & "#@#" & lstFormsPropiedades.GetValueList()(cont)(2).x & "#@#" & lstFormsPropiedades.GetValueList()(cont)(2).y & "#@#" & lstFormsPropiedades.GetValueList()(cont)(3).x & "#@#" & lstFormsPropiedades.GetValueList()(cont)(3).y & "#@#" & lstFormsPropiedades.GetValueList()(cont)(4) & vbCrLf
                Next

                If strDatos <> "" Then strDatos = Mid(strDatos, 1, strDatos.Length - 2)
                My.Settings.ConfigFormsMDI = strDatos
                My.Settings.Save()
            End If

            ' The start is truncated to the minute and the end is extended to second 59 so the
            ' whole end minute is included: 10:15:42 becomes 10:15:00, and 11:30:05 becomes
            ' 11:30:59.
            fechaIni = New Date(Me.dtiFechaIni.Value.Year, Me.dtiFechaIni.Value.Month, Me.dtiFechaIni.Value.Day, Me.dtiFechaIni.Value.Hour, Me.dtiFechaIni.Value.Minute, 0)
            fechaFin = New Date(Me.dtiFechaFin.Value.Year, Me.dtiFechaFin.Value.Month, Me.dtiFechaFin.Value.Day, Me.dtiFechaFin.Value.Hour, Me.dtiFechaFin.Value.Minute, 59)

            My.Settings.ConfigFechaIni = fechaIni
            My.Settings.ConfigFechaFin = fechaFin
            My.Settings.ConfigHastaAhora = chkAhora.Checked
            My.Settings.Save()

            ' The sampling time is saved separately from the date range, with its own Save call.
            My.Settings.TiempoMuestreo = nudMuestreo.Value
            My.Settings.Save()

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "Error guardando configuración de inicio.")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the dictionaries and the date controls from My.Settings, the inverse of the
    ''' settings save. Any parse or lookup failure is caught and shown, which leaves whatever was
    ''' loaded up to that point.
    ''' </summary>
    Public Sub Cargar_ListasConf_DesdeSettings()
        '------------------------------------------------------
        'CARGA las listas Dictionary en la configuración básica
        '------------------------------------------------------
        Try
            Dim arrTemp() As String = {}
            Dim strDatos As String

            strDatos = CorreccionDecimal(My.Settings.ConfigTreeView)

            If strDatos <> "" Then
                Dim lstDatosLeidos() As String = Split(strDatos, vbCrLf)
                ' The list is cleared only when stored data exists, so the current entries survive
                ' if nothing was ever saved.
                lstTreeViewPropiedades.Clear()

                For cont = 0 To lstDatosLeidos.Length - 1
                    arrTemp = Split(lstDatosLeidos(cont), "#@#")
                    ' Entries whose key no longer names a node in advEstaciones are dropped. Only
                    ' fields 0 to 2 are read, so the fourth stored field is ignored.
                    If Not IsNothing(Me.advEstaciones.FindNodeByName(arrTemp(0))) Then
                        lstTreeViewPropiedades.Add(arrTemp(0), {arrTemp(1), arrTemp(2)})
                    End If
                Next

                Me.mvarMySettingsConfigTreeView = CorreccionDecimal(My.Settings.ConfigTreeView)
            End If

            strDatos = My.Settings.ConfigFormsMDI
            If strDatos <> "" Then
                Dim lstDatosLeidos() As String = Split(strDatos, vbCrLf)
                lstFormsPropiedades.Clear()

                For cont = 0 To lstDatosLeidos.Length - 1
                    arrTemp = Split(lstDatosLeidos(cont), "#@#")
                    ' CInt on fields 3 to 6 throws on a non-numeric value, and Add throws on a
                    ' duplicate key. Either one aborts the rest of the load, including the dates,
                    ' after the list has already been cleared.
                    lstFormsPropiedades.Add(arrTemp(0), New Object() {arrTemp(1), arrTemp(2), New Point(CInt(arrTemp(3)), CInt(arrTemp(4))), New Point(CInt(arrTemp(5)), CInt(arrTemp(6))), arrTemp(7)})
                Next
            End If

            ''-----Cargas solo en esta parte de configuración
            If My.Settings.ConfigFechaIni.Year = 1 Or My.Settings.ConfigFechaFin.Year = 1 Then
                ' Year 1 is the default Date value, meaning no range was ever saved. Both pickers
                ' then show the current time and chkAhora keeps its current state.
                Me.dtiFechaIni.Value = Now
                Me.dtiFechaFin.Value = Now
            Else
                Me.dtiFechaIni.Value = My.Settings.ConfigFechaIni
                Me.dtiFechaFin.Value = My.Settings.ConfigFechaFin
                Me.chkAhora.Checked = My.Settings.ConfigHastaAhora
            End If
            ' The button captions mirror the picker values using the SG format followed by hours
            ' and minutes.
            Me.btnFechaIni.Text = Format(Me.dtiFechaIni.Value, SG & " HH:mm")
            Me.btnFechaFin.Text = Format(Me.dtiFechaFin.Value, SG & " HH:mm")
            Me.nudMuestreo.Value = My.Settings.TiempoMuestreo

            ' Runs last, after the dictionaries and controls have been filled.
            Establecer_Claves_Seleccionadas()

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel)
        End Try
    End Sub

    ''' <summary>
    ''' Saves to My.Settings like the settings-only save and also writes a .config file picked by
    ''' the user. Nothing is saved when EstacionMMB03 is Nothing.
    ''' </summary>
    Private Sub Guardar_ListasConf_En_FicheroConfig()
        '-------------------------------------------------------------------------------------
        'Guarda la configuración global, incluida la ventana inicial de Propiedades de la APP
        '-------------------------------------------------------------------------------------
        Try
            If IsNothing(EstacionMMB03) Then
                Exit Sub
            End If

            'Crea si no existe el directorio de configuración "Configuracion" junto a la aplicación
            Try
                ' A failure creating the folder is ignored. The dialog then opens in its default
                ' folder, because InitialDirectory is set only when the folder exists.
                If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Configuracion") Then Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Configuracion")
            Catch oEX_ As Exception
            End Try

            Dim lstTreeView As String = ""
            Dim lstLayout As String = ""
            Dim datosCriteriosBusqueda As String = ""

            'LAYOUT DEL TREEVIEW 
            If Not IsNothing(lstTreeViewPropiedades) Then
                Dim strDatos As String = ""

                For cont = 0 To lstTreeViewPropiedades.Count - 1
                    strDatos = strDatos & lstTreeViewPropiedades.Keys(cont) & "#@#" & lstTreeViewPropiedades.GetValueList()(cont)(0) & "#@#" & lstTreeViewPropiedades.GetValueList()(cont)(1) & "#@#" & lstTreeViewPropiedades.GetValueList()(cont)(1) & vbCrLf
                Next

                If strDatos <> "" Then strDatos = Mid(strDatos, 1, strDatos.Length - 2)
                My.Settings.ConfigTreeView = strDatos
                My.Settings.Save()

                Me.mvarMySettingsConfigTreeView = strDatos
                lstTreeView = strDatos
            End If

            'LAYOUT DE LAS FORMAS EN LA PRISMA MDI
            If Not IsNothing(lstFormsMDI) Then
                Dim strDatos As String = ""

                For cont = 0 To lstFormsPropiedades.Count - 1
                    strDatos = strDatos & lstFormsPropiedades.Keys(cont) & "#@#" & lstFormsPropiedades.GetValueList()(cont)(0) & "#@#" & lstFormsPropiedades.GetValueList()(cont)(1) & "#@#" & lstFormsPropiedades.GetValueList()(cont)(2).x & "#@#" & lstFormsPropiedades.GetValueList()(cont)(2).y & "#@#" & lstFormsPropiedades.GetValueList()(cont)(3).x & "#@#" & lstFormsPropiedades.GetValueList()(cont)(3).y & "#@#" & lstFormsPropiedades.GetValueList()(cont)(4) & vbCrLf
                Next

                If strDatos <> "" Then strDatos = Mid(strDatos, 1, strDatos.Length - 2)
                My.Settings.ConfigFormsMDI = strDatos
                My.Settings.Save()
                lstLayout = strDatos
            End If

            'PROPIEDADES PROPIAS DE LA FORMA DE CONFIGURACIÓN
            Dim dateIni As Date
            Dim dateFin As Date

            dateIni = New Date(Me.dtiFechaIni.Value.Year, Me.dtiFechaIni.Value.Month, Me.dtiFechaIni.Value.Day, Me.dtiFechaIni.Value.Hour, Me.dtiFechaIni.Value.Minute, 0)
            dateFin = New Date(Me.dtiFechaFin.Value.Year, Me.dtiFechaFin.Value.Month, Me.dtiFechaFin.Value.Day, Me.dtiFechaFin.Value.Hour, Me.dtiFechaFin.Value.Minute, 59)
            My.Settings.ConfigFechaIni = dateIni
            My.Settings.ConfigFechaFin = dateFin
            My.Settings.ConfigHastaAhora = chkAhora.Checked
            My.Settings.Save()

            'MUESTREO
            My.Settings.TiempoMuestreo = nudMuestreo.Value
            My.Settings.Save()

            ' Holds thirteen fields: year, month, day, hour and minute of the start and of the
            ' end, then the "until now" flag, the sampling time and the hours slider. These come
            ' straight from the pickers rather than the truncated dates, so seconds are never
            ' stored.
            datosCriteriosBusqueda = Me.dtiFechaIni.Value.Year & "#@#" &
                                     Me.dtiFechaIni.Value.Month & "#@#" &
                                     Me.dtiFechaIni.Value.Day & "#@#" &
                                     Me.dtiFechaIni.Value.Hour & "#@#" &
                                     Me.dtiFechaIni.Value.Minute & "#@#" &
                                     Me.dtiFechaFin.Value.Year & "#@#" &
                                     Me.dtiFechaFin.Value.Month & "#@#" &
                                     Me.dtiFechaFin.Value.Day & "#@#" &
                                     Me.dtiFechaFin.Value.Hour & "#@#" &
                                     Me.dtiFechaFin.Value.Minute & "#@#" &
                                     Me.chkAhora.Checked & "#@#" &
                                     Me.nudMuestreo.Value & "#@#" &
                                     Me.sldHoras.Value

            ' The three sections are joined with "##@*@##". A section left empty still keeps its
            ' separator, so the three positions stay fixed.
            Dim configuracion As String = lstTreeView & "##@*@##" & lstLayout & "##@*@##" & datosCriteriosBusqueda

            Dim SaveFileDialog1 As New SaveFileDialog
            If Directory.Exists(My.Application.Info.DirectoryPath & "\Configuracion") Then SaveFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath & "\Configuracion"
            SaveFileDialog1.Filter = "config files (*.config)|*.config"
            SaveFileDialog1.FilterIndex = 1
            SaveFileDialog1.RestoreDirectory = True

            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                If SaveFileDialog1.FileName <> "" Then
                    Me.Cursor = Cursors.WaitCursor

                    ' Overwrites any existing file (append is False) in UTF-8. WriteLine adds a
                    ' trailing line break after the single configuration line.
                    Using rrdWriter As New System.IO.StreamWriter(SaveFileDialog1.FileName, False, System.Text.Encoding.UTF8)
                        rrdWriter.WriteLine(configuracion)
                        rrdWriter.Close()
                    End Using

                    Me.Cursor = Cursors.Default
                    ModMsgBox.MsgBoxOni("Configuración guardada.", MsgBoxStyle.Information, MsgBoxStyle.OkCancel)
                End If
            End If


        Catch ex As Exception
            ' Restores the normal cursor when an exception occurs after the wait cursor was set.
            Me.Cursor = Cursors.Default
            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "Error guardando configuración.")
        End Try
    End Sub

End Class
