Imports DevComponents.DotNetBar
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Chart window for time series (Cartesiano) and directions (Polar). Form1 draws into Chart1 before
''' the first Show, fills the statistics tiles (advResultados) and, with swVerTabla on, the data table
''' (dgvResultados). It exports to txt, csv or msm and rebuilds itself from its own msm text.
''' Text is the window's key and Tag the station index (-1 when there is none).
''' </summary>
Public Class frmGraf_XY_Polar
#Region "Declaraciones"
    Public mvarIdEstacion As String = ""
    Public mvarCteSensor As Integer = -1
    Public mvarCteParametro As Integer = -1
    Public mvarTipoGrafico As Integer                       'TIPO_GRAFICO.Cartesiano o Polar
    ''' <summary>
    ''' 0 shows Exportar; 3 (TIPO_ESTADO.Importado) marks a window rebuilt from a file.
    ''' </summary>
    Public mvarEstadoForm As Integer
    Public mvarTextoImportado As String = ""             'Datos cargados desde fichero
    Public mvarMultiChart As Boolean = False
    ''' <summary>
    ''' Zero-based index of the chart area shown enlarged, -1 when all areas are shown.
    ''' </summary>
    Public mvarMultiChart_Ampliado As Integer = -1
    Public mvarActualizandoPropiedadesPorCodigo As Boolean = False
    Public lstProfundidades As New SortedList              'Profundidades (Decimal) de las series del formulario
    Private mvarEstaMaximizadoRealmente As Boolean = False       'Para controlar que en maximize, no haya irregularidades
    Private mvarActualizando As Boolean = False
    Private mvarSizeNormal As New Point(840, 520)           'Ancho y alto, se restaura en el segundo maximize
    Private mvarPosLegend As ElementPosition                 'Posicion de la leyenda del area ampliada
    Private mvarPosArea As ElementPosition                   'Posicion del area ampliada
#End Region

#Region "Eventos Formulario"
    Private Sub frmGraf_XY_Polar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            'Inicializaciones --------------------------------------------------------------------------------------------------------------------
            EstablecerBotonesVisibles()

            Incluir_FormsMDI_ListaDesplegable(Me.Text, CType(mvarTipoGrafico, TIPO_GRAFICO))        'Carga Formulario en lista de asignacion de archivos

            'Recuperamos todas las propiedades del formulario
            Call Cargar_FormsMDI_Propiedades(Me)

            'Aplicar tema oscuro al Grid
            Call Normalizar_TemaMetro_DataGridView(dgvResultados)

            'Rellenar lista de Tipos de Grafico
            Call Rellenar_Lista_ChartType()

            'Mostramos las areas que ya tuviera en la lista desplegable del grafico
            Call Incluir_ChartAreas_ListaDesplegable()

            Me.TitleText = Me.Text
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub EstablecerBotonesVisibles()
        btnBigChart.Visible = mvarMultiChart
        Select Case mvarEstadoForm
            Case TIPO_ESTADO.Automatico          'Form Normal con posibilidad de Exportar
                btnExportar.Visible = True
            Case TIPO_ESTADO.Importado          'Formulario creado desde la importacion de datos, ya no se puede exportar
                btnExportar.Visible = False
        End Select
    End Sub

    'Gestion de la ventana -----------------------------------------------------------------------------------------------
    Private Sub btnBigChart_PopupOpen(sender As Object, e As PopupOpenEventArgs) Handles btnBigChart.PopupOpen
        Call Incluir_ChartAreas_ListaDesplegable()
    End Sub

    Private Sub Incluir_ChartAreas_ListaDesplegable()
        Try
            If mvarMultiChart = False Then Exit Sub
            ' One item per area that holds a main series: the item name is the area number
            ' (ChartArea3 gives "3") and the text the series name. Series of operations, "(...)", are skipped.
            btnBigChart.SubItems.Clear()
            For Each Serie As Series In Chart1.Series
                Dim numArea As String = Serie.ChartArea.Replace("ChartArea", "")
                If InStr(Serie.Name, "(") = 0 And Not btnBigChart.SubItems.Contains(numArea) Then
                    Dim BtnSerie As New ButtonItem(numArea, Serie.Name)
                    AddHandler BtnSerie.Click, AddressOf Lista_Desplegable_ChartArea_Click
                    BtnSerie.BeginGroup = True
                    btnBigChart.SubItems.Add(BtnSerie)
                End If
            Next
            If btnBigChart.SubItems.Count > 1 Then
                Dim btnAccTodos As New ButtonItem("Todos", "Todos")
                AddHandler btnAccTodos.Click, AddressOf Lista_Desplegable_ChartArea_Click
                btnAccTodos.BeginGroup = True
                btnBigChart.SubItems.Add(btnAccTodos)
            End If
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' sender.Name is the area number to enlarge; sender.Text "Todos" shows every area again.
    ''' Form1 replays it after each redraw (with an empty Text), so it first undoes any earlier
    ''' enlargement and is safe to call twice.
    ''' </summary>
    Public Sub Lista_Desplegable_ChartArea_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'Deshacer la ampliacion anterior: todas las areas visibles, y area y leyenda en su posicion inicial
            For Each [ChAr] As ChartArea In Chart1.ChartAreas
                [ChAr].Visible = True
                If mvarMultiChart_Ampliado > -1 AndAlso [ChAr].Name = "ChartArea" & (mvarMultiChart_Ampliado + 1) AndAlso Not IsNothing(mvarPosArea) Then
                    Copiar_Posicion(mvarPosArea, [ChAr].Position)
                End If
            Next
            If mvarMultiChart_Ampliado > -1 AndAlso mvarMultiChart_Ampliado < Chart1.Legends.Count AndAlso Not IsNothing(mvarPosLegend) Then
                Chart1.Legends(mvarMultiChart_Ampliado).Position = mvarPosLegend
            End If
            mvarMultiChart_Ampliado = -1
            mvarPosArea = Nothing
            mvarPosLegend = Nothing

            If sender.Text <> "Todos" Then
                Dim numArea As Integer = CInt(sender.Name)
                For Each [ChAr] As ChartArea In Chart1.ChartAreas
                    If [ChAr].Name <> "ChartArea" & numArea Then
                        [ChAr].Visible = False
                    Else
                        'Guardamos su posicion y la ampliamos a todo el grafico, dejando arriba sitio para la leyenda
                        mvarPosArea = New ElementPosition(0, 0, 0, 0)
                        Copiar_Posicion([ChAr].Position, mvarPosArea)
                        With [ChAr].Position
                            .Auto = False
                            .X = 0
                            .Y = 4
                            .Width = 100
                            .Height = 96
                        End With
                    End If
                Next
                ' The polar multichart adds areas without legends, so the legend is moved only if it exists.
                If numArea - 1 < Chart1.Legends.Count Then
                    Dim posLeg As ElementPosition = Chart1.Legends(numArea - 1).Position
                    mvarPosLegend = New ElementPosition(0, 0, 0, 0)
                    Copiar_Posicion(posLeg, mvarPosLegend)
                    Chart1.Legends(numArea - 1).Position = New ElementPosition(0, 0, posLeg.Width, posLeg.Height)
                End If
                mvarMultiChart_Ampliado = numArea - 1
            End If
            btnBigChart.ClosePopup()
            Me.Refresh()
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub Copiar_Posicion(origen As ElementPosition, destino As ElementPosition)
        destino.X = origen.X
        destino.Y = origen.Y
        destino.Width = origen.Width
        destino.Height = origen.Height
        destino.Auto = origen.Auto
    End Sub

    Private Sub frmGraf_XY_Polar_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Eliminar_FormsMDI_ListaDesplegable(Me.Text)         'Eliminamos Formulario de lista de asignacion de archivos
        Eliminar_Series_ListaSeries(Me, CType(mvarTipoGrafico, TIPO_GRAFICO))
    End Sub

    Private Sub frmGraf_XY_Polar_SizeChanged(sender As Object, e As System.EventArgs) Handles MyBase.SizeChanged
        Try
            ' Setting Size or WindowState below raises SizeChanged again; the flag stops re-entry.
            If mvarActualizando Then Exit Sub
            mvarActualizando = True
            If Me.WindowState = FormWindowState.Maximized And mvarEstaMaximizadoRealmente = False Then    'Si se maximiza y no estaba de antes
                mvarSizeNormal.X = Me.RestoreBounds.Width
                mvarSizeNormal.Y = Me.RestoreBounds.Height
                mvarEstaMaximizadoRealmente = True
                ' Maximize is emulated for an MDI MetroForm: grow by the current offset - 20, move to 0,0, back to Normal.
                Me.Size = New System.Drawing.Point(Me.Size.Width + Me.Location.X - 20, Me.Size.Height + Me.Location.Y - 20)
                Me.Location = New System.Drawing.Point(0, 0)
                Me.WindowState = FormWindowState.Normal
            ElseIf Me.WindowState = FormWindowState.Maximized And mvarEstaMaximizadoRealmente = True Then
                Me.WindowState = FormWindowState.Normal              'Segundo maximize: se restaura el tamaño normal
                Me.Size = mvarSizeNormal
                mvarEstaMaximizadoRealmente = False
            ElseIf Me.WindowState = FormWindowState.Normal Then
                mvarSizeNormal.X = Me.Width
                mvarSizeNormal.Y = Me.Height
                mvarEstaMaximizadoRealmente = False
            End If
            'Al minimizar, evitar que reaparezcan los botones de minimizar y maximizar
            Me.MaximizeBox = (Me.WindowState <> FormWindowState.Minimized)
            Me.MinimizeBox = Me.MaximizeBox
            mvarActualizando = False
        Catch ex As Exception
            mvarActualizando = False
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub frmGraf_XY_Polar_ResizeEnd_Move(sender As Object, e As System.EventArgs) Handles MyBase.ResizeEnd, MyBase.Move
        Try
            ' Saves location and size only for user moves, not while properties are applied by code.
            If Not mvarActualizandoPropiedadesPorCodigo And Form1.mvarEstablecerClavesPorCodigo = False Then
                Call Guardar_FormsMDI_Propiedades(Me.Text, CInt(Me.Tag), mvarTipoGrafico, Me.Location, Me.Size, Me.WindowState)
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Funciones y Eventos especificos del formulario"
    'Estadisticos o tabla de datos ------------------------------------------------------------------------------------
    Private Sub swVerTabla_ValueChanged(sender As Object, e As EventArgs) Handles swVerTabla.ValueChanged
        Try
            If mvarEstadoForm = TIPO_ESTADO.Importado Then
                'La tabla ya viene del fichero importado: solo se muestra u oculta
                dgvResultados.Visible = swVerTabla.Value
            ElseIf InStr(Me.Text, "Compartiva general boyas") > 0 Then
                Form1.Incluir_Series_GridDatosEx_ComparativaBoyas(Me, swVerTabla.Value)
            Else
                Form1.Incluir_Series_GridDatosEx_v2(Me, swVerTabla.Value)
            End If
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    'Gestión de Elementos de Radar ----------------------------------------------------------------------------------
    Private Sub Rellenar_Lista_ChartType()
        Try
            If InStr(Me.Text, "ADCP:") > 0 And InStr(Me.Text, "Dirección") > 0 Then Exit Sub       'El tipo se especifica desde MMB03DataGrid y el desplegable lo ignora
            Dim tmpArray() As String = System.Enum.GetNames(GetType(SeriesChartType))
            For icont As Integer = 0 To tmpArray.Length - 1
                ' Types whose names contain any of these substrings are left out of the list.
                If InStr(tmpArray(icont), "100") = 0 And InStr(tmpArray(icont), "Bubble") = 0 And InStr(tmpArray(icont), "Renko") = 0 And InStr(tmpArray(icont), "ThreeLineBreak") = 0 And InStr(tmpArray(icont), "Kagi") = 0 And InStr(tmpArray(icont), "Pyramid") = 0 And InStr(tmpArray(icont), "ErrorBar") = 0 And InStr(tmpArray(icont), "FastPoint") = 0 And InStr(tmpArray(icont), "PointAndFigure") = 0 And InStr(tmpArray(icont), "Funnel") = 0 Then
                    Dim BtnSerie As New ButtonItem(CStr(icont), tmpArray(icont))
                    AddHandler BtnSerie.Click, AddressOf Lista_ChartType_Click
                    BtnSerie.BeginGroup = True
                    btnChartType.SubItems.Add(BtnSerie)
                End If
            Next
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub Lista_ChartType_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If InStr(Me.Text, "ADCP:") > 0 And InStr(Me.Text, "Dirección") > 0 Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            ' These type positions are refused only for ADCP windows holding more than one series.
            If Chart1.Series.Count > 1 And InStr(Me.Text, "ADCP:") > 0 And (sender.name = 15 Or sender.name = 29 Or sender.name = 32 Or sender.name = 30 Or sender.name = 31) Then
                Call MsgBoxOni("Múltiples series no admiten ese tipo de gráfico.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
            Else
                For Each Serie As Series In Chart1.Series
                    Serie.IsXValueIndexed = False
                    Serie.ChartType = CInt(sender.name)
                Next
            End If
            Me.Cursor = Cursors.Default
            Me.Refresh()
            btnChartType.ClosePopup()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Call MsgBoxOni("Estas series no admiten ese tipo de gráfico.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub btnBorrar_Click(sender As Object, e As EventArgs) Handles btnBorrar.Click
        Try
            ' Tag -1 means the window is already empty.
            If Me.Tag = -1 Then Exit Sub

            Eliminar_FormsMDI_ListaDesplegable(Me.Text)             'Eliminamos Formulario de lista de asignacion de archivos
            Eliminar_Series_ListaSeries(Me, TIPO_GRAFICO.Cartesiano)

            If Chart1.Series.Count > 0 Then Chart1.Series.Clear()
            For Each [ChAr] As ChartArea In Chart1.ChartAreas.ToList()
                If [ChAr].Name <> "ChartArea1" Then Chart1.ChartAreas.Remove([ChAr]) : [ChAr].Dispose()
            Next
            For Each LgAr As Legend In Chart1.Legends.ToList()
                If LgAr.Name <> "Legend1" Then Chart1.Legends.Remove(LgAr) : LgAr.Dispose()
            Next
            dgvResultados.DataSource = Nothing
            dgvResultados.Rows.Clear()
            dgvResultados.Columns.Clear()
            advResultados.DataSource = Nothing

            Me.Text = ""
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

            If fichero.ShowDialog = DialogResult.OK AndAlso fichero.FileName <> "" Then
                Exportar_Fichero(fichero.FileName)
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the window to the file chosen in the dialog, in the format of its extension: .txt, .csv or .msm.
    ''' </summary>
    Private Sub Exportar_Fichero(ruta As String)
        Try
            Dim recopTXT As String = ""
            Dim recopMSM As String = ""
            Me.Cursor = Cursors.WaitCursor
            Me.Parent.Cursor = Cursors.WaitCursor

            'Recopilamos los datos del Form en 2 variables (TXT y MSM)
            If Recopilar_Datos_Actuales(recopTXT, recopMSM) Then
                Escribir_Fichero_Exportado(ruta, recopTXT, recopMSM)
                MsgBoxOni("Fichero guardado.", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "")
            End If
            Me.Cursor = Cursors.Default
            Me.Parent.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' MSM layout (same as frmGraf_Profundidad): title, station id, object name, multichart, fixed date
    ''' (empty here), chart type, then the series block and the grid block, separated by [##BLOQUE##].
    ''' Each series: name, chart type, Y title, window chart type, zero-based area, X line, Y line;
    ''' series are separated by [##SERIE##]. X values are OADates for time series.
    ''' </summary>
    Private Function Recopilar_Datos_Actuales(ByRef recopTXT As String, ByRef recopMSM As String) As Boolean
        Try
            If Chart1.Series.Count = 0 Then
                MsgBoxOni("Este formulario no contiene datos que exportar.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
                Return False
            End If
            If Me.Tag < 0 Or Me.Tag >= EstacionMMB03.Length Then
                MsgBoxOni("Ha ocurrido un error de procesado y los datos no se pueden exportar.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
                Return False
            End If

            recopTXT = Me.Text & vbNewLine & vbNewLine
            recopMSM = Me.Text & "[##BLOQUE##]" & EstacionMMB03(CInt(Me.Tag)).MMB03_ID & "[##BLOQUE##]" & Me.Name & "[##BLOQUE##]" & mvarMultiChart & "[##BLOQUE##]" & "" & "[##BLOQUE##]" & mvarTipoGrafico & "[##BLOQUE##]"
            Dim bPrimera As Boolean = True
            For Each Serie As Series In Chart1.Series
                If Not bPrimera Then recopMSM = recopMSM & "[##SERIE##]"
                bPrimera = False
                recopTXT = recopTXT & Serie.Name & vbNewLine
                recopMSM = recopMSM & Serie.Name & vbNewLine & CInt(Serie.ChartType) & vbNewLine & Chart1.ChartAreas(0).AxisY.Title & vbNewLine & mvarTipoGrafico & vbNewLine & (CInt(Serie.ChartArea.Replace("ChartArea", "")) - 1) & vbNewLine
                Dim lineaX As String = ""
                Dim lineaTxtX As String = ""
                Dim lineaY As String = ""
                For ipx As Integer = 0 To Serie.Points.Count - 1      'Recorremos todos los puntos de la serie
                    Dim sep As String = If(ipx = 0, "", Chr(9))
                    lineaX = lineaX & sep & Serie.Points.Item(ipx).XValue
                    lineaY = lineaY & sep & Serie.Points.Item(ipx).YValues(0)
                    If mvarTipoGrafico = TIPO_GRAFICO.Cartesiano Then
                        lineaTxtX = lineaTxtX & sep & Date.FromOADate(Serie.Points.Item(ipx).XValue)      'En el TXT, fechas legibles
                    Else
                        lineaTxtX = lineaTxtX & sep & Serie.Points.Item(ipx).XValue
                    End If
                Next
                recopTXT = recopTXT & lineaTxtX & vbNewLine & lineaY & vbNewLine & vbNewLine
                recopMSM = recopMSM & lineaX & vbNewLine & lineaY
            Next
            recopMSM = recopMSM & "[##BLOQUE##]"

            'Recopilar los datos de Rejilla (cabecera y filas separadas por TAB)
            Dim lineas As New List(Of String)
            Dim cab As String = ""
            For ich As Integer = 0 To dgvResultados.ColumnCount - 1
                cab = cab & dgvResultados.Columns(ich).Name & Chr(9)
            Next
            lineas.Add(cab)
            For irw As Integer = 0 To dgvResultados.Rows.Count - 1
                Dim fila As String = ""
                For ich As Integer = 0 To dgvResultados.ColumnCount - 1
                    fila = fila & If(ich = 0, "", Chr(9)) & dgvResultados.Item(ich, irw).Value
                Next
                lineas.Add(fila)
            Next
            recopTXT = recopTXT & String.Join(vbNewLine, lineas) & vbNewLine & vbNewLine
            recopMSM = recopMSM & String.Join(vbNewLine, lineas) & "[##BLOQUE##]"
            Return True
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the window from the MSM text its own export wrote. Called by Form1 before Show, with
    ''' mvarEstadoForm = 3 and Tag = -1. The series are drawn again through Form1's Graficar_* routines.
    ''' </summary>
    Public Function Importar_Fichero_TELSAREX_Graficos_vOLD(textoIn As String) As Boolean                 'Importar formularios desde fichero
        Try
            Call btnBorrar_Click(Nothing, Nothing)
            mvarEstadoForm = TIPO_ESTADO.Importado

            Dim sBloques() As String = Split(textoIn, "[##BLOQUE##]")         'Bloques: Titulo, Id estacion, Nombre objeto, Es multichart, Fecha fija, Tipo Grafico, Series, Rejilla
            'Bloque 0 - Titulo del Formulario
            Dim nomForm As String = sBloques(0)

            'Bloque 1 - Id de la estacion, se busca su indice
            If Not IsNothing(EstacionMMB03) AndAlso EstacionMMB03.Length > 0 Then
                Me.Tag = EstacionMMB03(0).IndexOf(sBloques(1))
            End If

            'Bloque 3 - MultiChart, antes de graficar para que Graficar_* creen las areas
            mvarMultiChart = CBool(sBloques(3))

            'Bloque 5 - tipo de grafico
            mvarTipoGrafico = CInt(sBloques(5))

            ' First free title suffix: "(Importado 1)", "(Importado 2)"...
            Dim nomFicheroImportado As String = ""
            Dim lincont As Integer = 1
            Do
                nomFicheroImportado = nomForm & "  (Importado " & lincont & ")"
                lincont = lincont + 1
            Loop While Form1.Existe_Formulario(nomFicheroImportado, Form1)
            Me.Text = nomFicheroImportado
            Me.TitleText = nomFicheroImportado

            Incluir_FormsMDI_ListaDesplegable(Me.Text, CType(mvarTipoGrafico, TIPO_GRAFICO))        'Carga Formulario en lista de asignacion de archivos

            'Bloque 6 - Datos de las series
            Dim dummy As Boolean
            For Each strSerie As String In Split(sBloques(6), "[##SERIE##]")
                Dim infSerie() As String = Split(strSerie, vbNewLine)        '0-nomSerie 1-TipoGrafica 2-TituloY 3-TipoGrafico 4-chartArea 5-X 6-Y
                If infSerie.Length < 7 OrElse infSerie(5) = "" Then Continue For       'Serie sin puntos
                Dim idChartArea As Integer = CInt(infSerie(4))
                Dim sValoresX() As String = Split(CorreccionDecimal(infSerie(5)), Chr(9))
                Dim sValoresY() As String = Split(CorreccionDecimal(infSerie(6)), Chr(9))

                If CInt(infSerie(3)) = TIPO_GRAFICO.Polar Then
                    ' The export holds the 360-point spike: the direction is the X of the point whose Y is 1.
                    Dim direccion As Double = 0
                    For ipx As Integer = 0 To sValoresX.Length - 1
                        If CDbl(sValoresY(ipx)) = 1 Then direccion = CDbl(sValoresX(ipx))
                    Next
                    Call Form1.Graficar_Formato_Direccion(Me, infSerie(0), infSerie(2), {Now}, {direccion}, dummy, idChartArea)
                Else
                    Dim arrX(sValoresX.Length - 1) As Date
                    Dim arrY(sValoresX.Length - 1) As Double
                    For ipx As Integer = 0 To sValoresX.Length - 1
                        arrX(ipx) = Date.FromOADate(CDbl(sValoresX(ipx)))
                        arrY(ipx) = CDbl(sValoresY(ipx))
                    Next
                    Call Form1.Graficar_Formato_XY(Me, infSerie(0), infSerie(2), arrX, arrY, dummy, idChartArea, False)
                End If
                'Tipo de grafica que tenia la serie al exportarla
                If IsNumeric(infSerie(1)) AndAlso Chart1.Series.IndexOf(infSerie(0)) >= 0 Then
                    Chart1.Series(infSerie(0)).ChartType = CInt(infSerie(1))
                End If
            Next

            Call EstablecerBotonesVisibles()                'Exportar oculto (estado 3), boton MultiChart segun el fichero
            Call Incluir_ChartAreas_ListaDesplegable()

            'Bloque 7 - Datos en el grid: cabecera y filas separadas por TAB
            Dim sLineas() As String = Split(sBloques(7), vbNewLine)
            Dim itemCab() As String = Split(sLineas(0).TrimEnd(Chr(9)), Chr(9))
            If sLineas(0).Trim(Chr(9)) <> "" Then
                For Each nomCol As String In itemCab
                    dgvResultados.Columns.Add(nomCol, nomCol)
                Next
                For il As Integer = 1 To sLineas.Length - 1
                    Dim valores() As String = Split(sLineas(il), Chr(9))
                    Dim fila As Integer = dgvResultados.Rows.Add()
                    For ic As Integer = 0 To Math.Min(valores.Length, dgvResultados.ColumnCount) - 1
                        dgvResultados.Item(ic, fila).Value = valores(ic)
                    Next
                Next
                swVerTabla.Value = True                     'Muestra la tabla importada (estado 3)
            End If
            Return True
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Return False
        End Try
    End Function
#End Region
End Class
