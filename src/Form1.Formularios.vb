' Manages the chart windows that are MDI children of the main form: it finds them by title,
' creates or reuses depth-profile and XY/polar chart forms, draws series into them, and fills
' their grids from SQL run against the local temporary time table. Crear_Formulario returns an
' existing child whose Text matches, or builds a new form that is not yet shown and carries the
' station index in Tag. Mostrar_Datos_Serie and Mostrar_Datos_Serie_Instantanea then draw the
' series and show the form. The two grid routines read the station id, sensor, parameter, depth
' list and Tag that were stored on the form when it was created, so they only work on forms built
' that way. Every routine catches its own exceptions and either returns Nothing or False, or
' reports the error in a message box.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports DevComponents.DotNetBar.Metro

Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

Imports MySql.Data.MySqlClient

Partial Public Class Form1
    Inherits MetroAppForm

#Region "Menú"

#Region "ADCP"

    ''' <summary>
    ''' Compares both the control Name and the window Text of each MDI child and returns the first
    ''' match. It returns Nothing when nothing matches or when the enumeration throws.
    ''' </summary>
    Private Function Devolver_Formulario_SiExiste(ByVal nombre As String) As Form

        Try
            For Each resultado In Me.MdiChildren
                If resultado.Name = nombre Or resultado.Text = nombre Then
                    Return resultado
                End If
            Next

            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Checks whether frmin, or this form when frmin is omitted, has an MDI child whose Text equals
    ''' Titulo exactly. Unlike Devolver_Formulario_SiExiste, the Name is not compared. Any exception
    ''' gives False.
    ''' </summary>
    Public Function Existe_Formulario(Titulo As String, Optional ByVal frmin As Form = Nothing) As Boolean
        Try

            Dim ffrm As Form = frmin
            If IsNothing(ffrm) Then ffrm = Me

            For Each indform In ffrm.MdiChildren
                If indform.Text = Titulo Then
                    ' Assigning to the function name and then using Exit Function makes the
                    ' function return True.
                    Existe_Formulario = True
                    Exit Function
                End If
            Next

            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the chart window titled nombre. An existing child with that Text is reused. When
    ''' none exists and IndEst is -1 or less, Nothing is returned, so passing -1 turns the call into
    ''' a lookup only. A new form gets this form as its MDI parent, the title and IndEst in Tag, but
    ''' it is not shown. A tipo that is not Cartesiano, Polar or Profundidad returns Nothing.
    ''' </summary>
    Private Function Crear_Formulario(IndEst As Integer, nombre As String, ByVal tipo As TIPO_GRAFICO, Optional ByVal IdEstacionIn As String = "", Optional SensorIn As Integer = -1, Optional ParametroIn As Integer = -1, Optional ByVal Profundidad As Decimal = -1) As Form

        Try

            If tipo = TIPO_GRAFICO.Cartesiano Or tipo = TIPO_GRAFICO.Polar Then

                Dim frm As frmGraf_XY_Polar = Nothing

                For Each resultado In Me.MdiChildren
                    If resultado.Text = nombre Then
                        ' The assignment casts the child to frmGraf_XY_Polar. If a child of
                        ' another class has the same title, the cast throws and the Catch returns
                        ' Nothing.
                        frm = resultado

                        If Profundidad >= 0 Then
                            ' The depth is used as both key and value, so the SortedList keeps the
                            ' levels in ascending order. For example, the list {5, 10} with
                            ' Profundidad 7.5 becomes {5, 7.5, 10}.
                            Dim lstProf As New SortedList

                            If Not IsNothing(frm.lstProfundidades) Then
                                lstProf = frm.lstProfundidades
                            End If

                            ' Checking IndexOfKey first avoids the exception that SortedList.Add
                            ' throws for a duplicate key, so asking for 10 again leaves the list
                            ' unchanged.
                            If lstProf.IndexOfKey(Profundidad) = -1 Then
                                lstProf.Add(Profundidad, Profundidad)
                                frm.lstProfundidades = lstProf
                            End If
                        End If

                        Return frm
                    End If
                Next

                If IndEst <= -1 Then Return Nothing

                frm = New frmGraf_XY_Polar()
                frm.MdiParent = Me
                frm.Text = nombre

                ' The station, sensor and parameter are stored only when all three are supplied,
                ' and the starting depth is recorded only inside this branch.
                If IdEstacionIn <> "" And Not SensorIn = -1 And Not ParametroIn = -1 Then
                    frm.mvarIdEstacion = IdEstacionIn
                    frm.mvarCteSensor = SensorIn
                    frm.mvarCteParametro = ParametroIn

                    If Profundidad >= 0 Then
                        Dim lstProf As New SortedList

                        lstProf.Add(Profundidad, Profundidad)
                        frm.lstProfundidades = lstProf
                    End If

                End If

                ' Tag holds the index into EstacionMMB03 that the grid routines use to look up the
                ' parameter's column name.
                frm.Tag = IndEst
                Return frm

            ElseIf tipo = TIPO_GRAFICO.Profundidad Then

                Dim frm As frmGraf_Profundidad = Nothing

                For Each resultado In Me.MdiChildren
                    If resultado.Text = nombre Then
                        ' A reused depth-profile form is returned as it is; no depth is added
                        ' here.
                        frm = resultado
                        Return frm
                    End If
                Next

                If IndEst <= -1 Then Return Nothing

                frm = New frmGraf_Profundidad()
                frm.MdiParent = Me
                frm.Text = nombre

                If IdEstacionIn <> "" And Not SensorIn = -1 And Not ParametroIn = -1 Then
                    frm.mvarIdEstacion = IdEstacionIn
                    frm.mvarCteSensor = SensorIn
                    frm.mvarCteParametro = ParametroIn
                    ' The chart type is set here only when all three identifiers are given.
                    ' Mostrar_Datos_Serie_Instantanea sets it again when drawing.
                    frm.mvarTipoGrafico = TIPO_GRAFICO.Profundidad
                End If

                frm.Tag = IndEst
                Return frm
            End If

            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Draws a depth profile at a fixed instant into frmIn, fills its grid from dtDatos, and shows
    ''' the form if it is hidden. It returns False when drawing fails or when an exception is
    ''' reported. Otherwise it returns True, including when Tipo_Grafico is not Profundidad: in that
    ''' case nothing is drawn, but the grid is still filled.
    ''' </summary>
    Private Function Mostrar_Datos_Serie_Instantanea(frmIn As frmGraf_Profundidad, _
                                                     ByVal Tipo_Grafico As TIPO_GRAFICO, _
                                                     ByVal NomSerie As String, _
                                                     ByVal TituloX As String, _
                                                     ByVal VecXin() As Double, _
                                                     ByVal VecYin() As Double, _
                                                     ByVal FechaFija As DateTime, _
                                                     ByVal dtDatos As DataTable, _
                                                     NombreCanal As String) As Boolean
        Try
            Dim blnGraficar_OK As Boolean = False

            frmIn.mvarEstadoForm = TIPO_ESTADO.Automatico

            'PASO 1: ESTABLECER EL TIPO DE GRÁFICO ON LA CLASE DEL GRÁFICO
            frmIn.mvarTipoGrafico = Tipo_Grafico
            frmIn.mvarFechaFija = FechaFija
            ' The label shows the fixed instant as day-month-year and hour:minute. The trailing
            ' spaces are part of the label text.
            frmIn.lblFechaFija.Text = "Fecha fija: " & Format(FechaFija, "dd-MM-yyyy HH:mm") & "    "

            If Tipo_Grafico = TIPO_GRAFICO.Profundidad Then
                blnGraficar_OK = Graficar_Formato_Profundidad(frmIn, NomSerie, TituloX, VecXin, VecYin)
                If blnGraficar_OK = False Then Return blnGraficar_OK
            End If

            Incluir_Series_GridDatosEx_Profundidad(frmIn, dtDatos, NombreCanal)

            If frmIn.Visible = False Then

                ' The flag is raised only for the duration of Show, so property changes made while
                ' the form is displayed are marked as coming from code.
                frmIn.mvarActualizandoPropiedadesPorCodigo = True
                frmIn.Show()
                frmIn.mvarActualizandoPropiedadesPorCodigo = False

            End If


            Return True
        Catch ex As Exception
            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Draws a time series on an XY/polar form: Cartesiano uses Graficar_Formato_XY and Polar uses
    ''' Graficar_Formato_Direccion. The return value is EsSerieNueva, not a success flag. It starts
    ''' False and changes only through the calls that receive it, and it is also returned after a
    ''' failure or an exception.
    ''' </summary>
    Private Function Mostrar_Datos_Serie(frmIn As frmGraf_XY_Polar, _
                                         ByVal Tipo_Grafico As ModConstantes.TIPO_GRAFICO, _
                                         ByVal NomSerie As String, _
                                         ByVal TituloY As String, _
                                         ByVal VecXin() As DateTime, _
                                         ByVal VecYin() As Double, _
                                         ByVal IncluirEnGrid As Boolean, _
                                         ByVal IndNivel As Integer, _
                                         Optional ByVal ParametroFijoEnTiempo As Boolean = False) As Boolean
        Dim EsSerieNueva As Boolean = False

        Try
            Dim blnGraficar_OK As Boolean = False

            frmIn.mvarEstadoForm = TIPO_ESTADO.Automatico

            'PASO 1: ESTABLECER EL TIPO DE GRÁFICO ON LA CLASE DEL GRÁFICO
            frmIn.mvarTipoGrafico = Tipo_Grafico

            If Tipo_Grafico = TIPO_GRAFICO.Cartesiano Then
                blnGraficar_OK = Graficar_Formato_XY(frmIn, NomSerie, TituloY, VecXin, VecYin, EsSerieNueva, IndNivel, ParametroFijoEnTiempo)
                If blnGraficar_OK = False Then Return blnGraficar_OK
            ElseIf Tipo_Grafico = TIPO_GRAFICO.Polar Then
                blnGraficar_OK = Graficar_Formato_Direccion(frmIn, NomSerie, TituloY, VecXin, VecYin, EsSerieNueva, IndNivel, ParametroFijoEnTiempo)
                If blnGraficar_OK = False Then Return blnGraficar_OK
            End If

            ' Any Tipo_Grafico other than Cartesiano or Polar leaves blnGraficar_OK False, so
            ' statistics are added only after a successful draw. The table switch is turned off
            ' before the statistics are added.
            If IncluirEnGrid = True And blnGraficar_OK = True Then
                If frmIn.swVerTabla.Value = True Then
                    frmIn.swVerTabla.Value = False
                End If

                Incluir_Serie_Estadisticos(frmIn, NomSerie, TituloY, VecXin, VecYin, ParametroFijoEnTiempo)
            End If

            If frmIn.Visible = False Then

                frmIn.mvarActualizandoPropiedadesPorCodigo = True
                frmIn.Show()
                frmIn.mvarActualizandoPropiedadesPorCodigo = False

            End If

            Return EsSerieNueva
        Catch ex As Exception
            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Return EsSerieNueva
        End Try

    End Function
    ''' <summary>
    ''' Shows or hides the form's result grid. Imported forms exit at once, and OnOff False only
    ''' hides the grid. Otherwise it builds one SELECT over ztbl_tmp_mini_local with one correlated
    ''' subquery per output column. It runs that query for the module-level date range and binds the
    ''' grid only when the fetch returns True.
    ''' </summary>
    Public Sub Incluir_Series_GridDatosEx_v2(frmIn As frmGraf_XY_Polar, ByVal OnOff As Boolean)

        Try

            Dim strSQL As String
            Dim dtDatos As DataTable

            Dim strNivel As String
            Dim NomSensor As String
            Dim NomParametro As String

            Dim strTitulo As String = frmIn.Text
            If frmIn.mvarEstadoForm = TIPO_ESTADO.Importado Then Exit Sub
            If OnOff = False Then
                frmIn.dgvResultados.Visible = False
                Exit Sub
            End If

            ' The wait cursor is set on this form, the chart form and its parent, and it is reset
            ' on the same three both on success and in the Catch.
            Me.Cursor = Cursors.WaitCursor
            frmIn.Cursor = Cursors.WaitCursor
            frmIn.Parent.Cursor = Cursors.WaitCursor

            ' The title must contain " - " followed by text that has a colon. For example, "Boya -
            ' ADCP: Velocidad" yields {" ADCP", " Velocidad"}, and arrTit(1).Trim gives the column
            ' header used when there are no depths. A title without either separator raises an
            ' index error, which the Catch reports.
            Dim arrTit() As String = Split(Split(frmIn.Text, " - ")(1), ":")
            Dim IdMMBIn As String = frmIn.mvarIdEstacion
            Dim sensor As CTE_SENSORES = frmIn.mvarCteSensor
            Dim Parametro As Integer = frmIn.mvarCteParametro

            Dim slProf As SortedList = frmIn.lstProfundidades

            ' Single quotes are doubled because the id is placed inside a quoted SQL string.
            Dim IdMMBSql As String = Replace(IdMMBIn, "'", "''")

            strNivel = ""
            NomSensor = ""

            NomParametro = ""
            ' Parametro is 1-based. For the form's station (Tag) and sensor, the channel at
            ' position Parametro - 1 supplies, at index 2, the column name that the subqueries
            ' select.
            NomParametro = EstacionMMB03(frmIn.Tag).lstCanales(sensor).Values(Parametro - 1)(2)

            ' NomSensor is the enum member's name and builds the table name <sensor>_datos and the
            ' column prefixes datetime<sensor> and profundidad<sensor>. A sensor not listed here
            ' leaves it empty.
            Select Case sensor 'Dependiendo del tipo de sensor solicitado, construir consulta SQL para extraer datos.
                Case CTE_SENSORES.ADCP
                    NomSensor = CTE_SENSORES.ADCP.ToString
                Case CTE_SENSORES.CTD
                    NomSensor = CTE_SENSORES.CTD.ToString
                Case CTE_SENSORES.OLAS
                    NomSensor = CTE_SENSORES.OLAS.ToString
                Case CTE_SENSORES.METEO
                    NomSensor = CTE_SENSORES.METEO.ToString
                Case CTE_SENSORES.MMB03
                    NomSensor = CTE_SENSORES.MMB03.ToString
                Case Else

            End Select

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Se sobreentiende que las series que se van a mostrar en el grid
            ' tienen como inicio una fecha y hora común
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            strSQL = "SELECT ztbl_tmp_mini_local.ddtt As 'Fecha/Hora', "

            ' When there are depths, each one becomes its own column for every sensor except OLAS
            ' and METEO, which get a single column whose alias has an empty depth.
            If Not IsNothing(slProf) AndAlso (slProf.Count > 0) Then

                If NomSensor = CTE_SENSORES.OLAS.ToString Or NomSensor = CTE_SENSORES.METEO.ToString Then
                    strSQL = strSQL & "(SELECT " & NomParametro & " FROM " & NomSensor & "_datos WHERE datetime" & NomSensor & " = ddtt And IdMMB03 = '" & IdMMBSql & "' LIMIT 1) AS 'Prof. = " & strNivel & " m.' , "
                Else
                    For i = 0 To slProf.Count - 1
                        ' Each depth is formatted with two decimals and no grouping, and any comma
                        ' becomes a dot, so 7.5 always becomes "7.50" whatever the locale. That
                        ' text is both compared with profundidad<sensor> and used in the alias
                        ' "Prof. = 7.50 m.".
                        strNivel = FormatNumber(slProf.Keys(i), 2, TriState.True, TriState.False, TriState.False)
                        strNivel = strNivel.Replace(",", ".")

                        strSQL = strSQL & "(SELECT " & NomParametro & " FROM " & NomSensor & "_datos WHERE datetime" & NomSensor & " = ddtt AND idMMB03 = '" & IdMMBSql & "' AND profundidad" & NomSensor & " = '" & strNivel & "' LIMIT 1) AS 'Prof. = " & strNivel & " m.' , "
                    Next

                End If
            Else
                strSQL = strSQL & "(SELECT " & NomParametro & " FROM " & NomSensor & "_datos WHERE datetime" & NomSensor & " = ddtt AND idMMB03 = '" & IdMMBSql & "' LIMIT 1) AS '" & arrTit(1).Trim & "', "
            End If

            ' Removes the trailing ", " left after the last subquery column.
            strSQL = Mid(strSQL, 1, strSQL.Length - 2)

            strSQL = strSQL & " FROM ztbl_tmp_mini_local ORDER BY ddtt DESC"

            ' When the parameter's column name contains this placeholder token, the token is
            ' replaced by a rounded expression built from conductividadCTD and temperaturaCTD.
            If InStr(strSQL, "xxxxxxx") Then
                strSQL = strSQL.Replace("xxxxxxx", "ROUND(conductividadCTD / (1 + 0.02 * (temperaturaCTD - 25)), 4)")
            End If

            dtDatos = New DataTable

            If ObtenerTabla_FormatoEspecial_TablaTemporalLocal_Graficos(strSQL, IdMMBIn, sensor, mvarFechaIni, mvarFechaFin, dtDatos) = True Then
                ' The grid is unbound before the new table is bound, and the columns are then
                ' sized to their content.
                frmIn.dgvResultados.DataSource = Nothing
                frmIn.dgvResultados.DataSource = dtDatos
                frmIn.dgvResultados.Visible = True
                frmIn.dgvResultados.AutoResizeColumns()
            End If

            Me.Cursor = Cursors.Default
            frmIn.Cursor = Cursors.Default
            frmIn.Parent.Cursor = Cursors.Default
        Catch ex As Exception

            ' The cursors are reset here as well, so an error does not leave the wait cursor
            ' showing.
            Me.Cursor = Cursors.Default
            frmIn.Cursor = Cursors.Default
            frmIn.Parent.Cursor = Cursors.Default

            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")

        End Try

    End Sub
    ''' <summary>
    ''' Comparison variant of the grid: it builds the same query once for each station in
    ''' EstacionMMB03. The column name still comes from the form's own station (Tag), but the filter
    ''' uses each station's id. Each successful result gets a Nombre column holding that station's
    ''' alias and is merged into one table. Stations whose fetch fails are skipped, and the grid is
    ''' bound even when the combined table is empty.
    ''' </summary>
    Public Sub Incluir_Series_GridDatosEx_ComparativaBoyas(frmIn As frmGraf_XY_Polar, ByVal OnOff As Boolean)

        Try
            Dim dtDatosTotal As New DataTable

            Dim strSQL As String
            Dim dtDatos As DataTable

            Dim strNivel As String
            Dim NomSensor As String
            Dim NomParametro As String

            Dim strTitulo As String = frmIn.Text
            If frmIn.mvarEstadoForm = TIPO_ESTADO.Importado Then Exit Sub
            If OnOff = False Then
                frmIn.dgvResultados.Visible = False
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            frmIn.Cursor = Cursors.WaitCursor
            frmIn.Parent.Cursor = Cursors.WaitCursor

            Dim arrTit() As String = Split(Split(frmIn.Text, " - ")(1), ":")
            Dim IdMMBCompara As String = frmIn.mvarIdEstacion
            Dim sensor As CTE_SENSORES = frmIn.mvarCteSensor
            Dim Parametro As Integer = frmIn.mvarCteParametro

            Dim slProf As SortedList = frmIn.lstProfundidades

            ' Inside the station loop this value is replaced by each station's MMB03_ID.
            Dim IdMMBComparaSql As String = Replace(IdMMBCompara, "'", "''")

            strNivel = ""
            NomSensor = ""

            NomParametro = ""
            NomParametro = EstacionMMB03(frmIn.Tag).lstCanales(sensor).Values(Parametro - 1)(2)

            For IndEst = 0 To EstacionMMB03.Length - 1
                IdMMBComparaSql = EstacionMMB03(IndEst).MMB03_ID

                Select Case sensor 'Dependiendo del tipo de sensor solicitado, construir consulta SQL para extraer datos.
                    Case CTE_SENSORES.ADCP
                        NomSensor = CTE_SENSORES.ADCP.ToString
                    Case CTE_SENSORES.CTD
                        NomSensor = CTE_SENSORES.CTD.ToString
                    Case CTE_SENSORES.OLAS
                        NomSensor = CTE_SENSORES.OLAS.ToString
                    Case CTE_SENSORES.METEO
                        NomSensor = CTE_SENSORES.METEO.ToString
                    Case CTE_SENSORES.MMB03
                        NomSensor = CTE_SENSORES.MMB03.ToString
                    Case Else

                End Select

                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                'Se sobreentiende que las series que se van a mostrar en el grid
                ' tienen como inicio una fecha y hora común
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                strSQL = "SELECT ztbl_tmp_mini_local.ddtt As 'Fecha/Hora', "

                If Not IsNothing(slProf) AndAlso (slProf.Count > 0) Then

                    ' OLAS and METEO skip the depth filter, as in the single-station grid.
                    If NomSensor = CTE_SENSORES.OLAS.ToString Or NomSensor = CTE_SENSORES.METEO.ToString Then
                        strSQL = strSQL & "(SELECT " & NomParametro & " FROM " & NomSensor & "_datos WHERE datetime" & NomSensor & " = ddtt And IdMMB03 = '" & IdMMBComparaSql & "' LIMIT 1) AS 'Prof. = " & strNivel & " m.' , "
                    Else
                        For i = 0 To slProf.Count - 1
                            strNivel = FormatNumber(slProf.Keys(i), 2, TriState.True, TriState.False, TriState.False)
                            strNivel = strNivel.Replace(",", ".")

                            strSQL = strSQL & "(SELECT " & NomParametro & " FROM " & NomSensor & "_datos WHERE datetime" & NomSensor & " = ddtt AND idMMB03 = '" & IdMMBComparaSql & "' AND profundidad" & NomSensor & " = '" & strNivel & "' LIMIT 1) AS 'Prof. = " & strNivel & " m.' , "
                        Next

                    End If
                Else
                    strSQL = strSQL & "(SELECT " & NomParametro & " FROM " & NomSensor & "_datos WHERE datetime" & NomSensor & " = ddtt AND idMMB03 = '" & IdMMBComparaSql & "' LIMIT 1) AS '" & arrTit(1).Trim & "', "
                End If

                strSQL = Mid(strSQL, 1, strSQL.Length - 2)

                strSQL = strSQL & " FROM ztbl_tmp_mini_local ORDER BY ddtt DESC"

                If InStr(strSQL, "xxxxxxx") Then
                    strSQL = strSQL.Replace("xxxxxxx", "ROUND(conductividadCTD / (1 + 0.02 * (temperaturaCTD - 25)), 4)")
                End If

                dtDatos = New DataTable

                ' Each station's own MMB03_ID, not the form's station, is passed to the fetch
                ' together with the shared date range.
                If ObtenerTabla_FormatoEspecial_TablaTemporalLocal_Graficos(strSQL, EstacionMMB03(IndEst).MMB03_ID, sensor, mvarFechaIni, mvarFechaFin, dtDatos) = True Then

                    Dim dcAlias As New DataColumn("Nombre", Type.GetType("System.String"))
                    dtDatos.Columns.Add(dcAlias)
                    ' SetOrdinal(1) places Nombre right after the Fecha/Hora column.
                    dcAlias.SetOrdinal(1)

                    ' Every row of this station's result gets the same alias, which tells the
                    ' stations apart after the merge.
                    For i = 0 To dtDatos.Rows.Count - 1
                        dtDatos.Rows(i).Item("Nombre") = EstacionMMB03(IndEst).MMB03_Alias
                    Next

                    ' Merge adds this station's rows to dtDatosTotal and adds any columns it does
                    ' not yet have. The first station that returns data therefore defines the
                    ' column layout.
                    dtDatosTotal.Merge(dtDatos)
                End If

            Next

            frmIn.dgvResultados.DataSource = Nothing
            frmIn.dgvResultados.DataSource = dtDatosTotal
            frmIn.dgvResultados.Visible = True
            frmIn.dgvResultados.AutoResizeColumns()

            Me.Cursor = Cursors.Default
            frmIn.Cursor = Cursors.Default
            frmIn.Parent.Cursor = Cursors.Default
        Catch ex As Exception

            Me.Cursor = Cursors.Default
            frmIn.Cursor = Cursors.Default
            frmIn.Parent.Cursor = Cursors.Default

            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")

        End Try

    End Sub
#End Region

#End Region

End Class
