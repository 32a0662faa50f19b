' Fills the data grids and statistics tiles that sit beside the chart forms, and draws
' depth-profile lines. For a profile form, one CTD channel is copied into a two-column depth/value
' grid. For a time-series form, a series' dates and values are merged into a shared time-keyed
' grid, and its maximum, minimum, mean and median go into a statistics table grouped by series.
' The form's Chart1.Series collection decides what stays: series absent from the chart lose their
' grid column, empty rows and statistics, and the form closes once no series remain. The
' statistics table must be created by AddNewColumns_String before AddNewRow can fill it, because
' both use the same four column names. Every method catches its own exceptions and reports them
' through MsgBoxOni.
Imports DevComponents.DotNetBar.Keyboard
Imports GMap.NET
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Metro.MetroAppForm

    ''' <summary>
    ''' Shows one CTD channel of dtDatos as a depth/value table in the form's grid. Imported forms
    ''' are left untouched. NombreCanal picks the source column: for example, "sal" pairs
    ''' profundidadCTD with salinidadCTD under the heading "Salinidad".
    ''' </summary>
    Private Sub Incluir_Series_GridDatosEx_Profundidad(frmIn As frmGraf_Profundidad, dtDatos As DataTable, NombreCanal As String)
        Try
            Dim Coor As String = frmIn.Text
            If frmIn.mvarEstadoForm = TIPO_ESTADO.Importado Then
                Exit Sub
            End If
            ' The wait cursor is set on this form, the profile form and its parent, and both exit
            ' paths reset all three.
            Me.Cursor = Cursors.WaitCursor
            frmIn.Cursor = Cursors.WaitCursor
            frmIn.Parent.Cursor = Cursors.WaitCursor

            ' The form title must contain " - ". Otherwise Split returns a single element, index 1
            ' throws, and the Catch resets the cursors and shows the message.
            Dim Datos() As String = Split(Split(frmIn.Text, " - ")(1), ":")
            Dim IdEstacion = frmIn.mvarIdEstacion
            Dim CteSensor = frmIn.mvarCteSensor
            Dim CteParametro = frmIn.mvarCteParametro

            Dim dtResultado As New DataTable
            ' Each case builds a Decimal depth column plus one Decimal value column, so the source
            ' values must convert to Decimal. An unmatched channel name leaves dtResultado with no
            ' columns, and the grid is bound to an empty table.
            Select Case NombreCanal
                Case "temp"
                    Dim Columnas As DataColumn() = {New DataColumn("Profundidad", Type.GetType("System.Decimal")), New DataColumn("Temperatura", Type.GetType("System.Decimal"))}
                    dtResultado.Columns.AddRange(Columnas)
                    For i As Integer = 0 To dtDatos.Rows.Count - 1
                        dtResultado.Rows.Add(dtDatos.Rows(i)("profundidadCTD"), dtDatos.Rows(i)("temperaturaCTD"))
                    Next
                Case "cond"
                    Dim Columnas As DataColumn() = {New DataColumn("Profundidad", Type.GetType("System.Decimal")), New DataColumn("Conductividad", Type.GetType("System.Decimal"))}
                    dtResultado.Columns.AddRange(Columnas)
                    For i As Integer = 0 To dtDatos.Rows.Count - 1
                        dtResultado.Rows.Add(dtDatos.Rows(i)("profundidadCTD"), dtDatos.Rows(i)("conductividadCTD"))
                    Next
                Case "condesp"
                    Dim Columnas As DataColumn() = {New DataColumn("Profundidad", Type.GetType("System.Decimal")), New DataColumn("Cond. Esp. (Calculada)", Type.GetType("System.Decimal"))}
                    dtResultado.Columns.AddRange(Columnas)
                    For i As Integer = 0 To dtDatos.Rows.Count - 1
                        dtResultado.Rows.Add(dtDatos.Rows(i)("profundidadCTD"), dtDatos.Rows(i)("condespecificaCTD"))
                    Next
                Case "pres"
                    Dim Columnas As DataColumn() = {New DataColumn("Profundidad", Type.GetType("System.Decimal")), New DataColumn("Presión", Type.GetType("System.Decimal"))}
                    dtResultado.Columns.AddRange(Columnas)
                    For i As Integer = 0 To dtDatos.Rows.Count - 1
                        dtResultado.Rows.Add(dtDatos.Rows(i)("profundidadCTD"), dtDatos.Rows(i)("presionCTD"))
                    Next
                Case "oxi"
                    Dim Columnas As DataColumn() = {New DataColumn("Profundidad", Type.GetType("System.Decimal")), New DataColumn("Oxigeno disuelto", Type.GetType("System.Decimal"))}
                    dtResultado.Columns.AddRange(Columnas)
                    For i As Integer = 0 To dtDatos.Rows.Count - 1
                        dtResultado.Rows.Add(dtDatos.Rows(i)("profundidadCTD"), dtDatos.Rows(i)("oxigenoCTD"))
                    Next
                Case "sal"
                    Dim Columnas As DataColumn() = {New DataColumn("Profundidad", Type.GetType("System.Decimal")), New DataColumn("Salinidad", Type.GetType("System.Decimal"))}
                    dtResultado.Columns.AddRange(Columnas)
                    For i As Integer = 0 To dtDatos.Rows.Count - 1
                        dtResultado.Rows.Add(dtDatos.Rows(i)("profundidadCTD"), dtDatos.Rows(i)("salinidadCTD"))
                    Next
                Case "vel"
                    Dim Columnas As DataColumn() = {New DataColumn("Profundidad", Type.GetType("System.Decimal")), New DataColumn("Velocidad del sonido", Type.GetType("System.Decimal"))}
                    dtResultado.Columns.AddRange(Columnas)
                    For i As Integer = 0 To dtDatos.Rows.Count - 1
                        dtResultado.Rows.Add(dtDatos.Rows(i)("profundidadCTD"), dtDatos.Rows(i)("velocidadCTD"))
                    Next
            End Select

            ' Clearing DataSource before assigning the new table makes the grid rebuild its
            ' columns for the new channel's headings.
            frmIn.dgvResultados.DataSource = Nothing
            frmIn.dgvResultados.DataSource = dtResultado
            frmIn.dgvResultados.Visible = True
            frmIn.dgvResultados.AutoResizeColumns()
            Me.Cursor = Cursors.Default
            frmIn.Cursor = Cursors.Default
            frmIn.Parent.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            frmIn.Cursor = Cursors.Default
            frmIn.Parent.Cursor = Cursors.Default
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' Merges one time series into the time-keyed grid of an XY/polar form: one "cTiempo" column
    ''' plus one column per series name. Values are written only when a chart series named NomSerie
    ''' already exists. Otherwise only the grid columns are ensured.
    ''' </summary>
    Private Sub Incluir_Serie_GridDatosEx(frmIn As frmGraf_XY_Polar, NomSerie As String, TituloY As String, VecXin() As Date, VecYin() As Double, Optional ParametroFijoEnTiempo As Boolean = False)
        Try
            Dim dtDatos As New DataTable
            ' The station id is looked up from the title text before the first "-", trimmed.
            Dim IdEstacion As String = CStr(EstacionMMB03(EstacionMMB03(0).IndexOf(Split(frmIn.Text, "-")(0).Trim())).MMB03_ID)
            ' Creates a MySQL temporary table of the distinct ADCP timestamps in the
            ' mvarFechaIni..mvarFechaFin range for this station, newest first. The station id is
            ' escaped with MySqlHelper.EscapeString, and the dates are formatted to match
            ' DATE_FORMAT's output.
            Dim strSQL As String = "(SELECT DISTINCT DATE_FORMAT(ADCP_datos.datetimeADCP,'%Y-%m-%d %H:%i:%s') AS ddtt FROM ADCP_datos WHERE '" & Format(mvarFechaIni, "yyyy-MM-dd HH:mm:ss") & "' <= ADCP_datos.datetimeADCP AND ADCP_datos.datetimeADCP <= '" & Format(mvarFechaFin, "yyyy-MM-dd HH:mm:ss") & "' AND idMMB03 ='" & MySqlHelper.EscapeString(IdEstacion) & "') ORDER BY ddtt DESC"
            strSQL = "CREATE TEMPORARY TABLE tbl_tme " & strSQL
            EjecutarInstruccionSQL(strSQL, "")

            If Not frmIn.dgvResultados.Columns.Contains("cTiempo") Then
                frmIn.dgvResultados.Columns.Add("cTiempo", "Fecha / Hora")
            End If
            If Not frmIn.dgvResultados.Columns.Contains(NomSerie) Then
                frmIn.dgvResultados.Columns.Add(NomSerie, NomSerie)
            End If
            ' Sorting ascending by time puts the latest rows at the bottom, which the backward
            ' scan below relies on.
            If frmIn.dgvResultados.Rows.Count > 0 Then
                frmIn.dgvResultados.Sort(frmIn.dgvResultados.Columns("cTiempo"), System.ComponentModel.ListSortDirection.Ascending)
            End If

            ' An empty VecXin throws here and ends in the Catch.
            Dim FechaIni As Date = VecXin(0)
            Dim NomColumna As String = NomSerie
            If frmIn.Chart1.Series.IndexOf(NomSerie) >= 0 Then
                ' Finds the newest row where this series already has a non-null, non-zero value.
                ' Merging then resumes 30 seconds after that row's time. For example, a last
                ' filled value at 10:00:00 gives a FechaIni of 10:00:30.
                For i As Integer = frmIn.dgvResultados.Rows.Count - 1 To 0 Step -1
                    If Not IsNothing(frmIn.dgvResultados(NomColumna, i).Value) AndAlso frmIn.dgvResultados(NomColumna, i).Value <> 0 Then
                        FechaIni = CDate(frmIn.dgvResultados("cTiempo", i).Value).AddSeconds(30)
                        Exit For
                    End If
                Next
                ' Walks the samples from the end and stops at the first one earlier than FechaIni,
                ' so VecXin must be in ascending order. With FechaIni at 10:00:30, samples at
                ' 10:01:00 and 10:00:30 are merged, and 10:00:00 ends the loop.
                For j As Integer = VecXin.Length - 1 To 0 Step -1
                    Dim Encontrado As Boolean = False
                    If VecXin(j) < FechaIni Then
                        Exit For
                    End If
                    ' If a row already has the same time, only this series' cell is filled.
                    ' Otherwise a new row is appended with the formatted time, leaving the other
                    ' series' cells empty.
                    For k As Integer = frmIn.dgvResultados.Rows.Count - 1 To 0 Step -1
                        If frmIn.dgvResultados("cTiempo", k).Value = VecXin(j) Then
                            frmIn.dgvResultados(NomColumna, k).Value = VecYin(j)
                            Encontrado = True
                            Exit For
                        End If
                    Next
                    If Not Encontrado Then
                        frmIn.dgvResultados.Rows.Add(1)
                        frmIn.dgvResultados("cTiempo", frmIn.dgvResultados.Rows.Count - 1).Value = Format(VecXin(j), SG & " HH:mm:ss")
                        frmIn.dgvResultados(NomColumna, frmIn.dgvResultados.Rows.Count - 1).Value = VecYin(j)
                    End If
                Next
            End If

            ' New rows are appended at the bottom, so the grid is sorted again to restore time
            ' order.
            If frmIn.dgvResultados.Rows.Count > 0 Then
                frmIn.dgvResultados.Sort(frmIn.dgvResultados.Columns("cTiempo"), System.ComponentModel.ListSortDirection.Ascending)
            End If
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds or refreshes one series' statistics (maximum, minimum, mean, median) in the tile view's
    ''' table. Rows are tagged with the series name in "Capa", so re-adding a series replaces its
    ''' old rows instead of duplicating them.
    ''' </summary>
    Private Sub Incluir_Serie_Estadisticos(frmIn As frmGraf_XY_Polar, NomSerie As String, TituloY As String, VecXin() As Date, VecYin() As Double, Optional ParametroFijoEnTiempo As Boolean = False)
        Try
            Dim dtEstad As New DataTable
            If Not IsNothing(frmIn.advResultados.DataSource) Then
                dtEstad = CType(frmIn.advResultados.DataSource, DataTable)
            End If
            Dim VecY() As Double
            ' An existing table has this series' rows deleted, walking backwards so the remaining
            ' indices stay valid. A table without columns gets the four string columns instead.
            If Not IsNothing(dtEstad) AndAlso dtEstad.Columns.Count > 0 Then
                For i As Integer = dtEstad.Rows.Count - 1 To 0 Step -1
                    If dtEstad.Rows(i)("Capa") = NomSerie Then
                        dtEstad.Rows(i).Delete()
                    End If
                Next
            Else
                AddNewColumns_String(dtEstad, {"Parametro", "Valor", "Fecha", "Capa"})
            End If

            VecY = Eliminar_Datos_NULLs(VecYin)
            ' If Eliminar_Datos_NULLs gives back Nothing, the method exits without adding rows or
            ' reassigning the data source.
            If IsNothing(VecY) Then
                Exit Sub
            End If

            ' The date of each extreme is found with Array.IndexOf on the original VecYin, so ties
            ' report the first occurrence. For example, {1.5, 3.25, 3.25} reports 3.25 with
            ' VecXin(1). Values are stored as text formatted "##0.00".
            AddNewRow(dtEstad, {"Máximo", Format(VecY.Max(), "##0.00"), CStr(VecXin(Array.IndexOf(VecYin, VecY.Max()))), NomSerie})
            AddNewRow(dtEstad, {"Mínimo", Format(VecY.Min(), "##0.00"), CStr(VecXin(Array.IndexOf(VecYin, VecY.Min()))), NomSerie})
            AddNewRow(dtEstad, {"Media", Format(VecY.Average(), "##0.00"), "", NomSerie})
            AddNewRow(dtEstad, {"Mediana", Format(MedianaSerie(VecY), "##0.00"), "", NomSerie})

            ' The tiles are grouped by "Capa", so each series shows as its own group of four
            ' tiles.
            frmIn.advResultados.TileSize = New Size(200, 48)
            frmIn.advResultados.GroupingMembers = "Capa"
            frmIn.advResultados.DisplayMembers = "Parametro,Valor,Fecha"
            frmIn.advResultados.DataSource = dtEstad
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds one String column per name. A name that already exists throws, and the Catch shows the
    ''' message, keeping any columns added before it.
    ''' </summary>
    Public Sub AddNewColumns_String(table As DataTable, names As IEnumerable(Of String))
        Try
            For Each Nombre As String In names
                Dim Columna As New DataColumn
                Columna.ColumnName = Nombre
                Columna.DataType = Type.GetType("System.String")
                table.Columns.Add(Columna)
            Next
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' Fills a new row from up to four values in the order Parametro, Valor, Fecha, Capa. The table
    ''' must already have those four columns, as built by AddNewColumns_String.
    ''' </summary>
    Public Sub AddNewRow(ByRef table As DataTable, ValoresIn As IEnumerable(Of String))
        Try
            Dim Fila As DataRow = table.NewRow()
            Fila("Parametro") = ValoresIn.ElementAtOrDefault(0)
            Fila("Valor") = ValoresIn.ElementAtOrDefault(1)
            Fila("Fecha") = ValoresIn.ElementAtOrDefault(2)
            Fila("Capa") = ValoresIn.ElementAtOrDefault(3)
            table.Rows.Add(Fila)
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' Removes from the grid and statistics table everything belonging to series no longer in the
    ''' chart. frmIn is passed ByRef so that, when the chart has no series left, the caller's
    ''' reference is cleared after the form closes.
    ''' </summary>
    Private Sub Eliminar_Series_GridDatos(ByRef frmIn As frmGraf_XY_Polar)
        Try
            Dim NomSerie As String = ""
            Dim dtEstad As New DataTable
            If Not IsNothing(frmIn.advResultados.DataSource) Then
                dtEstad = CType(frmIn.advResultados.DataSource, DataTable)
            End If

            ' Columns are walked from the last down to index 1, so column 0 is never removed.
            ' Nothing is pruned when the grid has no rows.
            For i As Integer = frmIn.dgvResultados.ColumnCount - 1 To 1 Step -1
                If frmIn.dgvResultados.Rows.Count > 0 Then
                    NomSerie = frmIn.dgvResultados.Columns(i).Name
                    If frmIn.Chart1.Series.IndexOf(NomSerie) = -1 Then
                        frmIn.dgvResultados.Columns.RemoveAt(i)
                        ' After a column is dropped, any row whose remaining value cells
                        ' concatenate to an empty string has no data left for any series and is
                        ' removed.
                        For j As Integer = frmIn.dgvResultados.Rows.Count - 1 To 0 Step -1
                            Dim Fila As String = ""
                            For k As Integer = 1 To frmIn.dgvResultados.ColumnCount - 1
                                Fila &= frmIn.dgvResultados(k, j).Value
                            Next
                            If Fila = "" Then
                                frmIn.dgvResultados.Rows.RemoveAt(j)
                            End If
                        Next
                    End If
                End If
            Next

            For i As Integer = dtEstad.Rows.Count - 1 To 0 Step -1
                ' Deleting a whole series can shrink the row count below the outer index, so rows
                ' past the current end are skipped.
                If i < dtEstad.Rows.Count Then
                    NomSerie = CStr(dtEstad.Rows(i)("Capa"))
                    If frmIn.Chart1.Series.IndexOf(NomSerie) = -1 AndAlso Not IsNothing(dtEstad) Then
                        For j As Integer = dtEstad.Rows.Count - 1 To 0 Step -1
                            If dtEstad.Rows(j)("Capa") = NomSerie Then
                                dtEstad.Rows(j).Delete()
                            End If
                        Next
                    End If
                End If
            Next
            ' Rebinding the tile view to the pruned table refreshes the displayed statistics.
            frmIn.advResultados.DataSource = dtEstad

            If Not IsNothing(frmIn) AndAlso frmIn.Chart1.Series.Count = 0 Then
                frmIn.Close()
                frmIn = Nothing
            End If
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' Draws or redraws a depth-profile line, returning True when VecXin is present and False when
    ''' it is Nothing or an error occurs. The same path returns True even if VecYin is Nothing, in
    ''' which case nothing is plotted.
    ''' </summary>
    Public Function Graficar_Formato_Profundidad(frmIn As frmGraf_Profundidad, NomSerie As String, TituloX As String, VecXin() As Double, VecYin() As Double) As Boolean
        Try
            If Not IsNothing(VecXin) Then
                Dim Serie As Series = Nothing
                Dim FechaIni As Date = Date.MinValue
                ' If the chart already has series, NomSerie must be one of them, because IndexOf
                ' returns -1 otherwise and the lookup throws. The found series has its points
                ' cleared so the redraw replaces them instead of adding to them.
                If frmIn.Chart1.Series.Count > 0 Then
                    Serie = frmIn.Chart1.Series(frmIn.Chart1.Series.IndexOf(NomSerie))
                    Serie.Points.Clear()
                Else
                    Serie = frmIn.Chart1.Series.Add(NomSerie)
                End If

                Dim VecX() As Double = VecXin
                Dim VecY() As Double = VecYin
                If Not (IsNothing(VecX) Or IsNothing(VecY)) Then
                    Serie.Name = NomSerie
                    Serie.ChartType = SeriesChartType.Line
                    If chkMostrarPtosGraficas.Checked Then
                        Serie.MarkerStyle = MarkerStyle.Circle
                    Else
                        Serie.MarkerStyle = MarkerStyle.None
                    End If
                    Serie.BorderWidth = 1

                    Dim Indice As Integer
                    ' Axis setup runs only while the form is not yet visible, which preserves the
                    ' user's later zoom and cursor settings. The Y axis is reversed so that depth
                    ' increases downward.
                    If Not frmIn.Visible Then
                        Dim MarcarOperaciones As Boolean = chkMarcarOperaciones.Checked
                        For i As Integer = 0 To frmIn.Chart1.ChartAreas.Count - 1
                            frmIn.Chart1.ChartAreas(i).Axes(0).LabelStyle.Angle = -75
                            frmIn.Chart1.ChartAreas(i).Axes(0).Title = ""
                            frmIn.Chart1.ChartAreas(i).AxisY.Title = "Profundidad (m)"
                            frmIn.Chart1.ChartAreas(i).CursorX.IsUserEnabled = True
                            frmIn.Chart1.ChartAreas(i).CursorX.IsUserSelectionEnabled = True
                            frmIn.Chart1.ChartAreas(i).CursorX.Interval = 1
                            frmIn.Chart1.ChartAreas(i).AxisX.ScaleView.SmallScrollSize = 0.5
                            frmIn.Chart1.ChartAreas(i).AxisX.ScaleView.Zoomable = True
                            frmIn.Chart1.ChartAreas(i).CursorY.IsUserEnabled = True
                            frmIn.Chart1.ChartAreas(i).CursorY.IsUserSelectionEnabled = True
                            frmIn.Chart1.ChartAreas(i).CursorY.Interval = 1
                            frmIn.Chart1.ChartAreas(i).AxisY.ScaleView.SmallScrollSize = 0.5
                            frmIn.Chart1.ChartAreas(i).AxisY.ScaleView.Zoomable = True
                            frmIn.Chart1.ChartAreas(i).AxisX.LabelStyle.Format = "0.##"
                            frmIn.Chart1.ChartAreas(i).AxisY.IsReversed = True
                            frmIn.Chart1.ChartAreas(i).AxisX.IsMarginVisible = True
                            frmIn.Chart1.ChartAreas(i).AxisX.Title = TituloX
                        Next
                    End If

                    If Not IsNothing(VecX) Then
                        ' Points whose X value equals CTE_NULL are skipped. Each plotted point
                        ' gets a tooltip showing its "(x, y)" pair.
                        For o As Integer = 0 To VecX.Length - 1
                            If VecX(o) <> CTE_NULL Then
                                Indice = Serie.Points.AddXY(VecX(o), VecY(o))
                                frmIn.Chart1.Series(0).Points(Indice).ToolTip = "(" & CStr(VecX(o)) & ", " & CStr(VecY(o)) & ")"
                            End If
                        Next
                    End If
                End If
                Return True
            End If

            MsgBoxOni("No hay datos para: " & frmIn.Text & " " & NomSerie & " para las fechas seleccionadas.", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "")
            Return False
        Catch ex As Exception
            ' The Catch clears mvarActualizandoPropiedadesPorCodigo so the form is not left marked
            ' as being updated by code.
            frmIn.mvarActualizandoPropiedadesPorCodigo = False
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "(X) Error graficando la serie: " & NomSerie)
            Return False
        End Try
    End Function

End Class
