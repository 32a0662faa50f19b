Imports DevComponents.DotNetBar
Imports System.IO
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Chart window that plots values against depth and lists them in a grid. It can export to txt, csv
''' or msm and rebuild itself from msm text. Tag holds the station index, or -1 once the window has
''' been cleared.
''' </summary>
Public Class frmGraf_Profundidad
#Region "Declaraciones"
    Public mvarIdEstacion As String = ""
    Public mvarCteSensor As Integer = -1
    Public mvarCteParametro As Integer = -1
    Public mvarFechaFija As Date
    Public mvarTipoGrafico As Integer
    ''' <summary>
    ''' 0 shows Exportar and hides Importar; 3 marks a window rebuilt from an imported file, where
    ''' Exportar is hidden.
    ''' </summary>
    Public mvarEstadoForm As Integer
    Public mvarTextoImportado As String = ""             'Datos cargados desde fichero
    Public mvarMultiChart As Boolean = False
    Public mvarActualizandoPropiedadesPorCodigo As Boolean = False
    Public mvarEstaMaximizadoRealmente As Boolean = False       'Para controlar que en maximize, no haya irregularidades
    Public mvarActualizando As Boolean = False
    ''' <summary>
    ''' Holds width and height, not a position, and is restored on the second maximize.
    ''' </summary>
    Public mvarSizeNormal As New Point(840, 520)
    Public mvarPosNormal As New Point(10, 10)
    ''' <summary>
    ''' -1 means no chart area is focused and no legend has been moved.
    ''' </summary>
    Public mvarIndLegend As Integer = -1                   'Posicion del sensor en la leyenda
    Public mvarPosLegend As ElementPosition                  'Posicion de la leyenda
    Public lstProfundidades As SortedList
#End Region

#Region "Eventos Formulario"
    Private Sub frmGraf_Profundidad_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            'Inicializaciones --------------------------------------------------------------------------------------------------------------------
            EstablecerBotonesVisibles()

            Incluir_FormsMDI_ListaDesplegable(Me.Text, TIPO_GRAFICO.Profundidad)        'Carga Formulario en lista de asignacion de archivos

            'Recuperamos todas las propiedades del formulario
            Call Cargar_FormsMDI_Propiedades(Me)

            'Aplicar tema oscuro al Grid
            Call Normalizar_TemaMetro_DataGridView(dgvResultados)

            'Rellenar lista de Tipos de Grafico
            Call Rellenar_Lista_ChartType()

            'Mostiramos las series que ya tuviera en la lista desplegable del grafico XY
            Call Incluir_ChartAreas_ListaDesplegable()

            Me.TitleText = Me.Text
            Me.lblFechaFija.ForeColor = Color.White
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub EstablecerBotonesVisibles()
        Try
            If mvarMultiChart = False Then
                btnBigChart.Visible = False
            End If
            Select Case mvarEstadoForm
                Case TIPO_ESTADO.Automatico          'Form Normal con posibilidad de Exportar
                    btnExportar.Visible = True
                    btnImportar.Visible = False

                Case TIPO_ESTADO.Importado          'Formulario creado desde la importacicon de datos, ya no se puede exportar
                    btnExportar.Visible = False
            End Select
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    'Gestion de la ventana -----------------------------------------------------------------------------------------------
    Private Sub btnBigChart_PopupOpen(sender As Object, e As PopupOpenEventArgs) Handles btnBigChart.PopupOpen
        Call Incluir_ChartAreas_ListaDesplegable()
    End Sub

    Private Sub Incluir_ChartAreas_ListaDesplegable()
        Try
            If mvarMultiChart = False Then Exit Sub
            Dim btMas As ButtonItem
            btMas = btnBigChart
            If Not btMas.SubItems.Contains("Todos") And btMas.SubItems.Count <> Chart1.Series.Count Or (btMas.SubItems.Contains("Todos") And (btMas.SubItems.Count - 1) <> Chart1.Series.Count) Then
                btMas.SubItems.Clear()
            End If

            If btMas.SubItems.Count = 0 Then
                For Each Serie As Series In Chart1.Series
                    If InStr(Serie.Name, "(") = 0 Then
                        ' The item name carries the area number (ChartArea3 gives "3"), and the
                        ' text is the series name. The click handler builds the area name and the
                        ' legend index from that number.
                        Dim BtnSerie As New DevComponents.DotNetBar.ButtonItem(Serie.ChartArea.Replace("ChartArea", ""), Serie.Name)
                        AddHandler BtnSerie.Click, AddressOf Lista_Desplegable_ChartArea_Click
                        BtnSerie.BeginGroup = True
                        btMas.SubItems.Add(BtnSerie)
                    End If
                Next
                If Chart1.Series.Count > 1 Then
                    Dim btnAccTodos As New DevComponents.DotNetBar.ButtonItem("Todos", "Todos")
                    AddHandler btnAccTodos.Click, AddressOf Lista_Desplegable_ChartArea_Click
                    btnAccTodos.BeginGroup = True
                    btMas.SubItems.Add(btnAccTodos)
                End If
            ElseIf btMas.SubItems.Count = 1 Then
                If Chart1.Series.Count > 1 Then
                    For Each Serie As Series In Chart1.Series
                        If InStr(Serie.Name, "(") = 0 Then
                            If Serie.ChartArea <> "ChartArea1" Then
                                Dim BtnSerie As New DevComponents.DotNetBar.ButtonItem(Serie.ChartArea.Replace("ChartArea", ""), Serie.Name)
                                AddHandler BtnSerie.Click, AddressOf Lista_Desplegable_ChartArea_Click
                                BtnSerie.BeginGroup = True
                                btMas.SubItems.Add(BtnSerie)
                            End If
                        End If
                    Next
                    Dim btnAccTodos As New ButtonItem("Todos", "Todos")
                    AddHandler btnAccTodos.Click, AddressOf Lista_Desplegable_ChartArea_Click
                    btnAccTodos.BeginGroup = True
                    btMas.SubItems.Add(btnAccTodos)
                End If
            End If
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub Lista_Desplegable_ChartArea_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Undo any earlier focus before applying the new one, or two legends could stay moved.
            If mvarIndLegend > -1 Then           'Existe una leyenda alterada, la damos su posicion inicial y ponemos todos los graficos visibles
                Chart1.Legends(mvarIndLegend).Position = mvarPosLegend
                For Each [ChAr] As ChartArea In Chart1.ChartAreas
                    [ChAr].Visible = True
                Next
            End If
            If sender.Text = "Todos" Then
                For Each [ChAr] As ChartArea In Chart1.ChartAreas
                    [ChAr].Visible = True
                Next
            Else
                ' Legend n-1 is assumed to belong to ChartArea n; this throws if there are fewer
                ' legends.
                mvarIndLegend = CInt(sender.name) - 1
                For Each [ChAr] As ChartArea In Chart1.ChartAreas
                    If [ChAr].Name <> "ChartArea" & sender.name Then
                        [ChAr].Visible = False
                    End If
                Next

                'Situamos sobre el grafico su leyenda
                mvarPosLegend = Chart1.Legends(mvarIndLegend).Position
                ' Moves the legend to the top-left corner while keeping its width and height.
                Chart1.Legends(mvarIndLegend).Position = New ElementPosition(0, 0, Chart1.Legends(mvarIndLegend).Position.Width, Chart1.Legends(mvarIndLegend).Position.Height)
            End If
            btnBigChart.ClosePopup()
            Me.Refresh()
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub frmGraf_Profundidad_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Eliminar_FormsMDI_ListaDesplegable(Me.Text)         'Eliminamos Formulario de lista de asignacion de archivos
        Eliminar_Series_ListaSeries(Me, CType(mvarTipoGrafico, TIPO_GRAFICO))
    End Sub

    Private Sub frmGraf_Profundidad_SizeChanged(sender As Object, e As System.EventArgs) Handles MyBase.SizeChanged
        Try
            ' Setting Size or WindowState below raises SizeChanged again; this flag stops the
            ' handler re-entering.
            If mvarActualizando Then Exit Sub
            mvarActualizando = True
            'Guarda nuevas dimensiones del Form
            If Me.WindowState = FormWindowState.Maximized And mvarEstaMaximizadoRealmente = False Then    'Si se maximiza y no estaba de antes
                'Guarda las dimensiones actuales como las dimensiones normales
                mvarSizeNormal.X = Me.RestoreBounds.Width
                mvarSizeNormal.Y = Me.RestoreBounds.Height
                mvarEstaMaximizadoRealmente = True

                ' Grows the window by its current offset minus 20, then moves it to 0,0. For
                ' example, at (100,50) and 840x520 it becomes 920x550. Maximize is emulated this
                ' way, so WindowState goes back to Normal.
                Me.Size = New System.Drawing.Point(Me.Size.Width + Me.Location.X - 20, Me.Size.Height + Me.Location.Y - 20)      'Hay que ajustar el tamaño estableciendo la diferencia de la posicion actual para que Maximice la ventana en toda la pantalla
                Me.Location = New System.Drawing.Point(0, 0)                 'Ponemos la ventana en su posicion inicial
                Me.WindowState = FormWindowState.Normal                      'Para los FormBorder.none o MDI, hay que trucar el Maximize

            ElseIf Me.WindowState = FormWindowState.Maximized And mvarEstaMaximizadoRealmente = True Then
                Me.WindowState = FormWindowState.Normal              'Para los FormBorder.none o MDI, hay que trucar el Maximize
                Me.Size = mvarSizeNormal
                mvarEstaMaximizadoRealmente = False
            ElseIf Me.WindowState = FormWindowState.Normal Then
                mvarSizeNormal.X = Me.Width
                mvarSizeNormal.Y = Me.Height
                mvarEstaMaximizadoRealmente = False
            End If
            ' Turns the title-bar buttons off only while the window is minimized.
            If Me.WindowState = FormWindowState.Minimized Then           'Al minimizar, evitar que reaparezcan los botones de minimizar y maximizar (Por no ponerlo a none, que no me gusta)
                Me.MaximizeBox = False
                Me.MinimizeBox = False
            Else
                Me.MaximizeBox = True
                Me.MinimizeBox = True
            End If

            mvarActualizando = False
        Catch ex As Exception
            mvarActualizando = False
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub frmGraf_Profundidad_ResizeEnd(sender As Object, e As System.EventArgs) Handles MyBase.ResizeEnd
        Try
            ' Saves location and size only for user moves, not while properties are being applied
            ' by code.
            If Not mvarActualizandoPropiedadesPorCodigo And Form1.mvarEstablecerClavesPorCodigo = False Then
                Call Guardar_FormsMDI_Propiedades(Me.Text, CInt(Me.Tag), mvarTipoGrafico, Me.Location, Me.Size, Me.WindowState)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmGraf_Profundidad_Move(sender As Object, e As EventArgs) Handles MyBase.Move
        Try
            If Not mvarActualizandoPropiedadesPorCodigo And Form1.mvarEstablecerClavesPorCodigo = False Then
                Call Guardar_FormsMDI_Propiedades(Me.Text, CInt(Me.Tag), mvarTipoGrafico, Me.Location, Me.Size, Me.WindowState)
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Funciones y Eventos especificos del formulario"
    'Gestión de Elementos de Radar ----------------------------------------------------------------------------------
    Private Sub Rellenar_Lista_ChartType()
        Try
            ' ADCP direction windows get their chart type elsewhere, so they get no list and
            ' ignore clicks.
            If InStr(Me.Text, "ADCP:") > 0 And InStr(Me.Text, "Dirección") > 0 Then Exit Sub       'El tipo se especifica desde MMB03DataGrid y el desplegable lo ingnora
            Dim lstSeleccionadas As New SortedList
            If Not IsNothing(lstFormsMDI) Then
                lstSeleccionadas = lstFormsMDI
            End If
            Dim btMas As ButtonItem
            btMas = btnChartType

            Dim BtnSerie As ButtonItem
            Dim tmpArray() As String = {}
            tmpArray = System.Enum.GetNames(GetType(System.Windows.Forms.DataVisualization.Charting.SeriesChartType))
            For icont As Integer = 0 To tmpArray.Length - 1
                ' Types whose names contain any of these substrings are left out of the list.
                If InStr(tmpArray(icont), "100") = 0 And InStr(tmpArray(icont), "Bubble") = 0 And InStr(tmpArray(icont), "Renko") = 0 And InStr(tmpArray(icont), "ThreeLineBreak") = 0 And InStr(tmpArray(icont), "Kagi") = 0 And InStr(tmpArray(icont), "Pyramid") = 0 And InStr(tmpArray(icont), "ErrorBar") = 0 And InStr(tmpArray(icont), "FastPoint") = 0 And InStr(tmpArray(icont), "PointAndFigure") = 0 And InStr(tmpArray(icont), "Funnel") = 0 Then
                    BtnSerie = New DevComponents.DotNetBar.ButtonItem(CStr(icont), tmpArray(icont))
                    AddHandler BtnSerie.Click, AddressOf Lista_ChartType_Click
                    BtnSerie.BeginGroup = True
                    btMas.SubItems.Add(BtnSerie)
                End If
            Next
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Public Sub Lista_ChartType_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If InStr(Me.Text, "ADCP:") > 0 And InStr(Me.Text, "Dirección") > 0 Then Exit Sub       'El tipo se especifica desde MMB03DataGrid y el desplegable lo ingnora
            Me.Cursor = Cursors.WaitCursor
            Me.Parent.Cursor = Cursors.WaitCursor
            Me.Refresh()
            ' These type positions are refused only for ADCP windows holding more than one series.
            If Chart1.Series.Count > 1 And InStr(Me.Text, "ADCP:") > 0 And (sender.name = 15 Or sender.name = 29 Or sender.name = 32 Or sender.name = 30 Or sender.name = 31) Then
                Call MsgBoxOni("Múltiples series no admiten ese tipo de gráfico.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
            Else
                For Each Serie As Series In Chart1.Series
                    ' Indexed X is switched off before every type change, so points keep their
                    ' real X values.
                    Serie.IsXValueIndexed = False
                    Serie.ChartType = CInt(sender.name)
                Next
            End If

            Me.Refresh()
            Me.Cursor = Cursors.Default
            Me.Parent.Cursor = Cursors.Default
            Me.Refresh()
            btnChartType.ClosePopup()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Me.Parent.Cursor = Cursors.Default
            Me.Refresh()
            ' Any type the chart rejects ends here, and the cursors are reset before the message.
            Call MsgBoxOni("Estas series no admiten ese tipo de gráfico.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub btnBorrar_Click(sender As Object, e As EventArgs) Handles btnBorrar.Click
        Try
            ' Tag -1 means the window was already cleared; a new window still at -1 is not cleared
            ' either.
            If Me.Tag = -1 Then Exit Sub

            Eliminar_FormsMDI_ListaDesplegable(Me.Text)             'Eliminamos Formulario de lista de asignacion de archivos
            Eliminar_Series_ListaSeries(Me, TIPO_GRAFICO.Profundidad)

            If Chart1.Series.Count > 0 Then Chart1.Series.Clear()
            For Each [ChAr] As ChartArea In Chart1.ChartAreas.ToList()
                If [ChAr].Name <> "ChartArea1" Then Chart1.ChartAreas.Remove([ChAr]) : [ChAr].Dispose()
            Next
            For Each LgAr As Legend In Chart1.Legends.ToList()
                If LgAr.Name <> "Legend1" Then Chart1.Legends.Remove(LgAr) : LgAr.Dispose()
            Next
            dgvResultados.Rows.Clear()
            dgvResultados.Columns.Clear()

            Me.Text = ""
            ' Marks the window as empty, so Exportar refuses and a later clear does nothing.
            Me.Tag = -1
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    'Tratamiento con ficheros ----------------------------------------------------------------------------------------
    Private Sub btnExportar_Click(sender As Object, e As EventArgs) Handles btnExportar.Click
        Try
            If Me.Tag = -1 Then Call MsgBoxOni("Este formulario no contiene datos que exportar.", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "") : Exit Sub
            Dim fichero As New SaveFileDialog
            fichero.Filter = "txt files (*.txt)|*.txt|csv files (*.csv)|*.csv|msm files (*.msm)|*.msm"
            fichero.FilterIndex = 1
            fichero.RestoreDirectory = True

            If fichero.ShowDialog = DialogResult.OK Then
                If Not fichero.FileName = "" Then
                    Dim recopTXT As String = ""
                    Dim recopMSM As String = ""
                    Form1.Cursor = Cursors.WaitCursor
                    Me.Cursor = Cursors.WaitCursor
                    Me.Refresh()
                    Me.Parent.Cursor = Cursors.WaitCursor
                    Me.Parent.Refresh()

                    'Recopilamos los datos del Form en 2 variables (TXT y MSM)
                    If Recopilar_Datos_Actuales(recopTXT, recopMSM) Then
                        Escribir_Fichero_Exportado(fichero.FileName, recopTXT, recopMSM)
                        MsgBoxOni("Fichero guardado.", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "")
                    End If
                    Me.Cursor = Cursors.Default
                    Me.Parent.Cursor = Cursors.Default
                    Me.Parent.Refresh()
                    Form1.Cursor = Cursors.Default
                End If
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Form1.Cursor = Cursors.Default
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Function Recopilar_Datos_Actuales(ByRef recopTXT As String, ByRef recopMSM As String) As Boolean
        Try
            If Chart1.Series.Count = 0 Then
                MsgBoxOni("Este formulario no contiene datos que exportar.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
                Return False
            End If

            ' Tag is used below to index EstacionMMB03 for the station id in the MSM header.
            If Me.Tag < 0 Or Me.Tag > EstacionMMB03.Count Then
                MsgBoxOni("Ha ocurrido un error de procesado y los datos no se pueden exportar.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
                Return False
            End If

            'Recopilar los datos del Formulario en 2 variables, TXT y MSM.
            recopTXT = Me.Text & vbNewLine & vbNewLine
            ' MSM layout: six header blocks separated by [##BLOQUE##], then the series block and
            ' the grid block. The importer reads them as sBloques(0) to (7), so the order must
            ' match on both sides.
            recopMSM = Me.Text & "[##BLOQUE##]" & EstacionMMB03(CInt(Me.Tag)).MMB03_ID & "[##BLOQUE##]" & Me.Name & "[##BLOQUE##]" & mvarMultiChart & "[##BLOQUE##]" & lblFechaFija.Text & "[##BLOQUE##]" & mvarTipoGrafico & "[##BLOQUE##]"      'Obtenemos todas las series del grafico

            For Each Series As Series In Chart1.Series
                recopTXT = recopTXT & Series.Name & vbNewLine
                ' Each series writes five header lines: name, chart type, Y title of the first
                ' area, window type, and the zero-based area index (ChartArea3 gives 2). The
                ' importer reads these as infSerie(0) to (4), and the X and Y lines as (5) and
                ' (6).
                recopMSM = recopMSM & Series.Name & vbNewLine & Series.ChartType & vbNewLine & Chart1.ChartAreas(0).AxisY.Title & vbNewLine & mvarTipoGrafico & vbNewLine & (CInt(Series.ChartArea.Replace("ChartArea", "")) - 1) & vbNewLine
                Dim lineaX As String = ""
                Dim lineaY As String = ""
                For ipx As Integer = 0 To Series.Points.Count - 1      'Recorremos todos los puntos de la serie
                    lineaX = lineaX & Series.Points.Item(ipx).XValue & Chr(9)
                    lineaY = lineaY & Series.Points.Item(ipx).YValues(0) & Chr(9)
                Next
                ' Drops the trailing tab, so three points give "x1<TAB>x2<TAB>x3".
                lineaX = (Mid(lineaX, 1, lineaX.Length - 1))
                lineaY = (Mid(lineaY, 1, lineaY.Length - 1))
                recopTXT = recopTXT & lineaX & vbNewLine & lineaY & vbNewLine & vbNewLine
                recopMSM = recopMSM & lineaX & vbNewLine & lineaY & "[##SERIE##]"
            Next
            ' 11 is the length of "[##SERIE##]". Removing the last separator keeps Split on import
            ' from returning an empty final series.
            recopMSM = Mid(recopMSM, 1, recopMSM.Length - 11)
            recopMSM = recopMSM & "[##BLOQUE##]"

            'Recopilar los datos de Rejilla
            For ich As Integer = 0 To dgvResultados.ColumnCount - 1
                recopTXT = recopTXT & dgvResultados.Columns(ich).Name & Chr(9)
                recopMSM = recopMSM & dgvResultados.Columns(ich).Name & Chr(9)
            Next
            recopTXT = recopTXT & vbNewLine
            recopMSM = recopMSM & vbNewLine
            For irw As Integer = 0 To dgvResultados.Rows.Count - 1                      'Filas
                For ich As Integer = 0 To dgvResultados.ColumnCount - 1                 'Columnas de Datos
                    recopTXT = recopTXT & dgvResultados.Item(ich, irw).Value & Chr(9)
                    recopMSM = recopMSM & dgvResultados.Item(ich, irw).Value & Chr(9)
                Next
                ' Only the MSM row loses its last tab; TXT rows keep it.
                recopMSM = Mid(recopMSM, 1, recopMSM.Length - 1)        'Eliminamos el TAB final
                recopTXT = recopTXT & vbNewLine
                recopMSM = recopMSM & vbNewLine
            Next
            ' 2 is the length of vbNewLine (CR LF). Removing it keeps the importer from reading an
            ' empty last grid row.
            recopMSM = Mid(recopMSM, 1, recopMSM.Length - 2)            'Eliminamos el saltos de linea del final
            recopMSM = recopMSM & "[##BLOQUE##]"
            recopTXT = recopTXT & vbNewLine & vbNewLine
            Return True
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Return False
        End Try
    End Function

    Private Sub btnPDF_Click(sender As Object, e As EventArgs) Handles btnPDF.Click
    End Sub

    Private Sub BtnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
    End Sub

    Public Function Importar_Fichero_MSM_Graficos(textoIn As String) As Boolean                 'Importar formularios desde fichero
        Try
            ' Clears the current series, extra areas, legends and grid before rebuilding, unless
            ' Tag is already -1.
            Call btnBorrar_Click(Nothing, Nothing)
            mvarEstadoForm = TIPO_ESTADO.Importado

            Dim sBloques() As String = Split(textoIn, "[##BLOQUE##]")         'Bloques: Nombre del Formulario, indice encontrado en lista de estaciones (Presion), Nombre objeto, Es multichart, textoFechaFija, Tipo Grafico, Series, Rejilla
            'Bloque 0 - Titulo del Formulario
            Dim nomForm As String = sBloques(0)
            Me.Text = nomForm

            'Bloque 1 - Obtención de indice
            If Not IsNothing(EstacionMMB03) Then
                ' Tag becomes -2 when there is no station list. Export treats any negative Tag as
                ' an error.
                Me.Tag = EstacionMMB03(0).IndexOf(sBloques(1))
            Else
                Me.Tag = -2
            End If

            'Bloque 2 - Traigo el nombre del formulario, aunque con esta primera versión  ya se ha creado, pues lo mando a la misma función que sirve para crearlo inicialmente.

            'Bloque 3 - Mostrar boton MultiChart
            mvarMultiChart = CBool(sBloques(3))

            'Bloque 4 - Recuperar Fecha Fija
            lblFechaFija.Text = sBloques(4)

            'Bloque 5 - tipo de grafico
            mvarTipoGrafico = CInt(sBloques(5))

            'Bloque 6 - Datos de las series
            Dim sSeries() As String = Split(sBloques(6), "[##SERIE##]")
            Dim bPrimera As Boolean = True
            Dim lincont As Integer = 1
            Dim nomFicheroImportado As String = ""

            ' Looks for the first free title suffix starting at 1. For example, if "(Importado 1)"
            ' already exists, "(Importado 2)" is used.
            While bPrimera
                nomFicheroImportado = nomForm & "  (Importado " & lincont & ")"
                bPrimera = Form1.Existe_Formulario(nomFicheroImportado, Form1)
                lincont = lincont + 1
            End While
            Me.Text = nomFicheroImportado
            Me.TitleText = nomFicheroImportado

            Incluir_FormsMDI_ListaDesplegable(Me.Text, TIPO_GRAFICO.Profundidad)        'Carga Formulario en lista de asignacion de archivos

            Me.Visible = False
            Dim arrX() As Double
            Dim arrY() As Double
            For ipr As Integer = 0 To sSeries.Count - 1
                Dim infSerie() As String = Split(sSeries(ipr), vbNewLine)        'Cabecera, 1-nomSerie       2-TipoGrafica   3-TituloY  4-TipoGrafico  5-chartArea   sValoresX() -> X  sValoresY() -> Y
                'infSerie(3) = tipo de grafico, donde 2 es de profundidad
                Dim tipoGraf As Integer = CInt(infSerie(3))
                Dim idChartArea As Integer = CInt(infSerie(4))
                Dim sValoresX() As String = Split(CorreccionDecimal(infSerie(5)), Chr(9))
                Dim sValoresY() As String = Split(CorreccionDecimal(infSerie(6)), Chr(9))

                If tipoGraf = TIPO_GRAFICO.Profundidad Then
                    ' Resized to this series' point count, and every index is overwritten, so
                    ' values from an earlier series never remain. The Y line needs at least as
                    ' many values as the X line, or the catch ends the import.
                    ReDim Preserve arrX(sValoresX.Length - 1), arrY(sValoresX.Length - 1)
                    For ipx As Integer = 0 To sValoresX.Length - 1
                        arrX(ipx) = CDbl(sValoresX(ipx))
                        arrY(ipx) = CDbl(sValoresY(ipx))
                    Next
                    Call Form1.Graficar_Formato_Profundidad(Me, infSerie(0), infSerie(2), arrX, arrY)
                End If
            Next

            ' Runs after all series exist, so the area list is built from the final chart.
            If mvarMultiChart Then          'Reactivar el botón MultiChart
                btnBigChart.Visible = True
                Me.Incluir_ChartAreas_ListaDesplegable()
            End If

            ' Runs after mvarEstadoForm was set to 3, so Exportar ends up hidden.
            Call EstablecerBotonesVisibles()                'Ocultemos los botones no necesarios

            'Bloque 7 - Datos en el grid
            Dim sLineas() As String = Split(sBloques(7), vbNewLine)
            Dim itemCab() As String = Split(sLineas(0), vbTab)


            ' The time column is added by code, so header entry 0 is skipped in the loop below.
            dgvResultados.Columns.Add("cTiempo", "Fecha / Hora")

            For icont1 As Integer = 1 To itemCab.Count - 1              'Añadimos las columnas, iniciamos en 1 porque la 0 está ya añadida
                ' The exported header row ends with a tab, which leaves an empty last entry that
                ' must not become a column.
                If itemCab(icont1) <> "" Then
                    dgvResultados.Columns.Add(itemCab(icont1), itemCab(icont1))
                End If
            Next
            For icont1 As Integer = 1 To sLineas.Count - 1             'Aqui estamos en la segunda linea del rejilla, pues la 0 es la cabecera ---> VBTab estamos en los valores . . .
                Dim valores() As String = Split(sLineas(icont1), vbTab)
                ' One row per line; the export removed the final line break, so no blank row is
                ' added at the end.
                dgvResultados.Rows.Add(1)        'Primero, meto una fila
                dgvResultados.Item(("cTiempo"), dgvResultados.Rows.Count - 1).Value = valores(0)     'La primera columna exportada (la profundidad) tal como se leyó: Format de un texto devuelve el patrón
                For icont2 As Integer = 1 To valores.Count - 1          'Rellenamos los cajones inferiores
                    ' The loop starts at column 1, so the first value stays in the time column.
                    dgvResultados.Item(icont2, dgvResultados.Rows.Count - 1).Value = valores(icont2)
                Next
            Next
            btnImportar.Visible = False
            Importar_Fichero_MSM_Graficos = True
            Exit Function
        Catch ex As Exception
            ' Shows the window again, since it was hidden before the series were drawn.
            Me.Visible = True
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Return False
        End Try
    End Function
#End Region
End Class
