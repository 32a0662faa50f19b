Imports DevComponents.DotNetBar.Metro
Imports DevComponents.DotNetBar
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Data.SqlClient

Imports System.IO
Imports MySql.Data.MySqlClient

Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Metro.MetroAppForm

    '------------------------------------------------------------------------------------------
    '       FUNCION PARA CALCULAR LAS OPERACIONES SOBRE UNA SERIE PARA MOSTRAR DATOS
    'UTILIDAD: Para obtener los datos máximos/mínimos/mediana y promedio de ciertos valores de una Serie
    '           Previamente elimina el dato nulo para efectuar el cálculo
    'Parámetros de Entrada:
    '   -VecIN: Vector con todos los valores
    '   -Operador: texto que determina el cálculo a efectuar
    '------------------------------------------------------------------------------------------
    Private Function Calcular_Operacion_SobreUnaSerie(VecIn As Double(), ByVal Operador As String) As Double

        ' Nothing on a Double is 0, so an Operador not listed below returns 0.
        Dim dbRes As Double = Nothing

        Try

            ' A missing array returns -1, the same value returned after a caught exception.
            If IsNothing(VecIn) Then Return -1

            Dim vSinNulos As Double() = Eliminar_Datos_NULLs(VecIn)

            ' Nothing here means no usable values remained, either all CTE_NULL or an empty input.
            ' That case is reported as CTE_NULL rather than -1.
            If IsNothing(vSinNulos) Then Return CTE_NULL

            Select Case Operador
                Case "max"
                    dbRes = vSinNulos.Max
                Case "min"
                    dbRes = vSinNulos.Min
                ' "med" gives the arithmetic mean; the median is "mediana".
                Case "med"
                    dbRes = vSinNulos.Average
                Case "mediana"
                    dbRes = MedianaSerie(vSinNulos)
            End Select

            Return dbRes

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "Error al calcular operación.")
            Return -1
        End Try

    End Function

    Private Function Eliminar_Datos_NULLs(VecIn As Double()) As Double()
        Try

            ' Work on a copy so the sort does not reorder the caller's array.
            Dim vSinNulos As Double() = New Double(VecIn.Length - 1) {}

            For i = 0 To VecIn.Length - 1
                vSinNulos(i) = VecIn(i)
            Next

            ' Sorting moves any CTE_NULL at the top of the range to the end, where the loop below
            ' trims it. The returned array is therefore in ascending order.
            Array.Sort(vSinNulos)

            ' The array is sorted ascending, so removal works from the end, one entry per pass,
            ' and stops at the first value that is not CTE_NULL.
            While vSinNulos.Max() = CTE_NULL
                ReDim Preserve vSinNulos(vSinNulos.Length - 2)
            End While

            Return vSinNulos

        Catch ex As Exception
            ' When every entry is CTE_NULL, or the input is empty, the array shrinks to length
            ' zero, Max throws, and this catch returns Nothing. The caller turns that into
            ' CTE_NULL.
            Return Nothing
        End Try
    End Function

    'Calcula y devuelve la mediana de una serie de valores
    Private Function MedianaSerie(VecIn As Double()) As Double
        Try
            ' An empty array reaches index -1, throws, and ends in the message and -1. The caller
            ' above returns CTE_NULL for an empty filtered array before calling this.
            Dim NumeroDatos As Integer = VecIn.Count
            Dim vOrdenado As Double() = New Double(NumeroDatos - 1) {} 'Total de filas calculadas
            Array.Copy(VecIn, vOrdenado, NumeroDatos) ' Se copia en el nuevo array

            Array.Sort(vOrdenado) 'ordena la variable array
            Dim dbRes As Double
            ' An even count averages the two middle values, so {1, 2, 3, 4} gives (2 + 3) / 2 =
            ' 2.5. An odd count takes the middle one: for 5 values, Ceiling(2.5) - 1 = index 2.
            If vOrdenado.Count Mod 2 = 0 Then
                'si es par
                dbRes = Format(((vOrdenado(NumeroDatos / 2 - 1) + _
                                 vOrdenado(NumeroDatos / 2)) / 2), "##0.00")
            Else
                'si es impar
                dbRes = Format(vOrdenado(Math.Ceiling(NumeroDatos / 2) - 1), "##0.00")
            End If

            ' This result has already been rounded to two decimals through Format, unlike max, min
            ' and mean.
            Return dbRes

        Catch ex As Exception
            MsgBoxOni("Error en el cálculo de la mediana: " & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Return -1
        End Try
    End Function
#Region "Para el control de los Formularios MDI abiertos"
    '''''''''''''''''''''''''''''''''''
    'Lanza el formulario de la ListaDesplegable del Botón FORMULARIOS ABIERTOS
    Public Sub Lista_Desplegable_FormsAbiertos_Click(sender As Object, e As EventArgs)
        Try
            ' sender is late-bound, so the clicked item must expose Name and Tag.
            Dim frm As Form = Crear_Formulario(-1, sender.name, sender.tag, "", -1, -1, -1D)

            If Not IsNothing(frm) Then
                'Se ha creado, o bien activa el formulario, o bien si estaba minimizado lo aumenta para visualizar el gráfico y si no estaba minimizado lo activa
                If frm.Width = 160 Then
                    frm.Size = New Point(frm.Size.Width + 10, frm.Size.Height + 5) 'Esto es necesario para que se repinten las regiones de los paneles.
                    frm.WindowState = FormWindowState.Normal
                End If
                frm.Activate()
            Else
                'Ha habido un problema al copiar los dos formularios separados por split.panel1 y panel2 hay que eliminar los elementos de la ListaDesplegable
                'que pudieran haberse añadido.
                Eliminar_FormsMDI_ListaDesplegable(sender.name)
            End If

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try

    End Sub

    'Lanza el formulario del resumen informativo de ESTACIONES a partir de uno de los elementos del botón ESTACIONES generado automáticamente según las estaciones creadas
    Public Sub SubMenu_Estaciones_Click(sender As Object, e As EventArgs)
        Try
            'Se recorre la lista de estaciones para localizar la seleccionada:
            If Not IsNothing(EstacionMMB03) Then
                ' The loop does not stop at the first match, so every station whose alias equals
                ' the menu item name gets its window.
                For l = 0 To EstacionMMB03.Count - 1
                    If EstacionMMB03(l).MMB03_Alias = sender.name Then

                        'Comprobamos si el formulario asociado está abierto.
                        Dim frmAbierto As Form = Devolver_Formulario_SiExiste("Resumen informativo de la Estación: " & EstacionMMB03(l).MMB03_Alias)

                        If Not IsNothing(frmAbierto) Then
                            'El formulario está abierto lo activamos
                            frmAbierto.Activate()

                        Else
                            'El formulario no ha sido abierto nunca lo creamos.
                            Dim frmResumenInfo As New frmResumenInfo

                            frmResumenInfo.MdiParent = Me
                            frmResumenInfo.mvarIdMMB03 = EstacionMMB03(l).MMB03_ID
                            ' mvarIndEst receives the position in EstacionMMB03, not the station
                            ' ID.
                            frmResumenInfo.mvarIndEst = l
                            frmResumenInfo.Text = "Resumen informativo de la Estación: " & EstacionMMB03(l).MMB03_Alias

                            frmResumenInfo.Show()
                        End If

                    End If
                Next
            End If

            'Si se llega hasta aquí hay que cerrar el panel desplegable
            btnAddEstacion.ClosePopup()

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try

    End Sub

    Private Sub btnConexionBBDD_Click(sender As Object, e As EventArgs) Handles btnConexionBBDD.Click
        Try
            frmSetup.ShowDialog()
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub btnAddEstacion_Click(sender As Object, e As EventArgs) Handles btnAddEstacion.Click
        Try
            'Se cierra el menú abierto
            btnAddEstacion.ClosePopup()

            'Comprobaciones previas:
            If Not ExisteTabla_EnBBDD("MMB03_config") Then
                MsgBoxOni("La base de datos parece estar vacía. No hay datos que mostrar.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
                Exit Sub
            End If

            'Comprobamos si el formulario asociado está abierto.
            Dim frmAbierto As Form = Devolver_Formulario_SiExiste(frmAddEstacion.Name)

            If Not IsNothing(frmAbierto) Then
                'El formulario está abierto lo activamos
                frmAbierto.Activate()

            Else
                'El formulario no ha sido abierto nunca lo creamos.
                Dim frmAddEstacion As New frmAddEstacion

                frmAddEstacion.MdiParent = Me

                frmAddEstacion.Show()
            End If

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try

    End Sub
#End Region

    Private Sub btnSuperGrid_Click(sender As Object, e As EventArgs) Handles btnSuperGrid.Click
        Try
            'Crear el formulario del SuperGrid
            Dim frmSuperGrid As New frmSuperGridResultados
            frmSuperGrid.MdiParent = Me
            frmSuperGrid.Show()
            'Forzar el maximizado en primera instancia de la ventana
            frmSuperGrid.WindowState = FormWindowState.Minimized
            frmSuperGrid.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub ExpandableSplitter1_Click(sender As Object, e As EventArgs) Handles ExpandableSplitter1.Click, ExpandableSplitter1.DoubleClick
        Try
            If pnlLateral.Width > 0 Then
                'Hay que contraer
                pnlLateral.Tag = pnlLateral.Width
                pnlLateral.Width = 0
            Else
                'Hay que mostrarlo con el tamaño anterior
                pnlLateral.Width = pnlLateral.Tag
            End If

            Me.Refresh()

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub btnMSM_Click(sender As Object, e As EventArgs) Handles btnMSM.Click
        Process.Start("http://www.fabricante.example/")
    End Sub

    Private Sub btnFechaIni_Click(sender As Object, e As EventArgs) Handles btnFechaIni.Click
        Try
            ' The calendar is opened directly: SendKeys("%{DOWN}") only reaches an active window,
            ' which Mono without a window manager never has.
            dtiFechaIni.IsPopupCalendarOpen = True
        Catch ex As Exception
            'Ignoramos el error.
        End Try
    End Sub

    Private Sub btnFechaFin_Click(sender As Object, e As EventArgs) Handles btnFechaFin.Click
        Try
            dtiFechaFin.IsPopupCalendarOpen = True
        Catch ex As Exception
            'Ignoramos el error.
        End Try
    End Sub


    Private Sub dtiFechaIni_PopupClose(sender As Object, e As EventArgs) Handles dtiFechaIni.PopupClose
        Try
            btnFechaIni.Text = Format(dtiFechaIni.Value, SG & " HH:mm")
            btnFechaIni.Parent.Refresh()

            'Comprobamos si el rango excede lo recomendado y se puede producir un retardo en la carga de datos.
            '05/02/2021
            If DateTime.Compare(dtiFechaIni.Value.AddDays(CTE_RANGO_DIAS), dtiFechaFin.Value) < 0 Then MsgBoxOni("El rango de fechas supera lo recomendado. Si continúa se puede producir una ralentización del sistema.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")

        Catch ex As Exception
            'Ignoramos el error.
        End Try

    End Sub

    Private Sub dtiFechaFin_PopupClose(sender As Object, e As EventArgs) Handles dtiFechaFin.PopupClose
        Try
            btnFechaFin.Text = Format(dtiFechaFin.Value, SG & " HH:mm")
            btnFechaFin.Parent.Refresh()

            'Comprobamos si el rango excede lo recomendado y se puede producir un retardo en la carga de datos.
            '05/02/2021
            If DateTime.Compare(dtiFechaIni.Value.AddDays(CTE_RANGO_DIAS), dtiFechaFin.Value) < 0 Then MsgBoxOni("El rango de fechas supera lo recomendado. Si continúa se puede producir una ralentización del sistema.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")

        Catch ex As Exception
            'Ignoramos el error.
        End Try
    End Sub

    Private Sub swOnOff_ValueChanged(sender As Object, e As EventArgs) Handles swOnOff.ValueChanged
        Try
            If swOnOff.Value Then
                'El usuario quiere recargar todo de forma automática nueva->vigente.
                dtiFechaFin.Enabled = False
                tmrRecargar.Enabled = True
                nudMuestreo.Enabled = True
                ' A zero value is replaced by 20 when automatic reloading is switched on.
                If nudMuestreo.Value = 0 Then nudMuestreo.Value = 20

                'Deshabilitamos el resto de botones para no entrar en conflictos.
                btnActualizarNuevo.Enabled = False
                btnRecargarTodo.Enabled = False

                lblTimerOn.Visible = True
            ElseIf Not swOnOff.Value Then
                'El usuario apaga la auto-recarga.
                dtiFechaFin.Enabled = True
                lblTimerOn.Visible = False
                ' Switching off restores every control changed in the branch above and clears the
                ' status label.
                tmrRecargar.Enabled = False
                nudMuestreo.Enabled = False

                'Habilitamos el resto de botones.
                btnActualizarNuevo.Enabled = True
                btnRecargarTodo.Enabled = True
                lblTimerOn.Text = ""
                lblTimerOn.Visible = False
            End If


            Me.Refresh()

        Catch ex As Exception
            MsgBox("Ha ocurrido un error: " & ex.Message)
        End Try
    End Sub

    Private Sub btnImagenes_Click(sender As Object, e As EventArgs) Handles btnImagenes.Click
        'Crear el formulario de las imágenes HTML
        Try
            Dim frmImagenes As New frmImagenes
            frmImagenes.MdiParent = Me
            frmImagenes.Show()
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try

    End Sub

    Private Sub ButtonItem8_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub btnConfEscritorio_Click(sender As Object, e As EventArgs) Handles btnConfEscritorio.Click
        Try
            Dim frmActivo As Form = Devolver_Formulario_SiExiste(frmTemaEscritorio.Name)

            'Si el formulario ya está activo en segundo plano posiblemente haya que recuperarlo...
            If Not IsNothing(frmActivo) Then
                frmActivo.Activate()
            Else
                Dim frmTemaEscritorio As New frmTemaEscritorio
                frmTemaEscritorio.MdiParent = Me
                frmTemaEscritorio.Show()
            End If
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub btnAbrirFrmGraficoVacio_Click(sender As Object, e As EventArgs) Handles btnAbrirFrmGraficoVacio.Click
        Try

            ' Create an instance of the open file dialog box.
            Dim openFileDialog1 As OpenFileDialog = New OpenFileDialog()

            ' Set filter options and filter index.
            openFileDialog1.Filter = "msm files (*.msm)|*.msm"
            openFileDialog1.FilterIndex = 1
            openFileDialog1.RestoreDirectory = True

            If (openFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                If openFileDialog1.FileName <> "" Then
                    'Se mueve el cursor para avisar al usuario de la carga
                    Me.Cursor = Cursors.WaitCursor()

                    Dim misFicheros As StreamReader
                    Dim textoLeido As String

                    ' The whole file is read into memory before the format is checked.
                    misFicheros = New StreamReader(openFileDialog1.FileName)

                    textoLeido = misFicheros.ReadToEnd()
                    misFicheros.Close()

                    'Chequear que el fichero en formato TEXTO tenga el patrón de los gráficos
                    If InStr(textoLeido, "[##BLOQUE##]") > 0 Then
                        Dim nuevo_elem As Boolean = True
                        Dim numeroelem As Integer = 1
                        Dim textoAinsertar As String = ""

                        ' Encontrar un alias para el nuevo punto que se va a crear.
                        While nuevo_elem = True

                            textoAinsertar = "  (Importado " & numeroelem & ")"
                            nuevo_elem = Existe_Formulario(textoAinsertar, Me)
                            numeroelem = numeroelem + 1
                        End While

                        ' "Profundidad" anywhere in the file selects the depth chart. All other
                        ' files go to the XY/polar chart through
                        ' Importar_Fichero_TELSAREX_Graficos_vOLD.
                        If InStr(textoLeido, "Profundidad") <> 0 Then

                            Dim datos As New frmGraf_Profundidad With {
                                    .mvarTextoImportado = textoLeido
                            }
                            ' mvarEstadoForm =3 Indica que el formulario fue creado por el método del botón derecho de dentro del programa
                            datos.Text = textoAinsertar
                            datos.MdiParent = Me
                            datos.mvarEstadoForm = TIPO_ESTADO.Importado
                            datos.Tag = -1 'No se le ha copiado ninguna configuración
                            datos.Importar_Fichero_MSM_Graficos(textoLeido)
                            datos.Show()

                            Me.Cursor = Cursors.Default() 'Se restaura la forma del cursor

                        Else
                            Dim datos_XY_Polar As New frmGraf_XY_Polar With {
                                    .mvarTextoImportado = textoLeido
                            }
                            ' mvarEstadoForm =3 Indica que el formulario fue creado por el método del botón derecho de dentro del programa
                            datos_XY_Polar.Text = textoAinsertar
                            datos_XY_Polar.MdiParent = Me
                            datos_XY_Polar.mvarEstadoForm = TIPO_ESTADO.Importado
                            datos_XY_Polar.Tag = -1 'No se le ha copiado ninguna configuración
                            datos_XY_Polar.Importar_Fichero_TELSAREX_Graficos_vOLD(textoLeido)
                            datos_XY_Polar.Show()

                            Me.Cursor = Cursors.Default() 'Se restaura la forma del cursor

                        End If
                    Else
                        Me.Cursor = Cursors.Default() 'Se restaura la forma del cursor
                        MsgBoxOni("El fichero no tiene el formato correcto. No se puede continuar con la importación.", MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
                    End If

                End If
            End If
            ' The cursor is reset on every exit path, including a cancelled dialog and the catch
            ' below.
            Me.Cursor = Cursors.Default() 'Se restaura la forma del cursor

            Exit Sub

        Catch ex As Exception
            Me.Cursor = Cursors.Default() 'Se restaura la forma del cursor
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub btnOrdenarCascada_Click(sender As Object, e As EventArgs) Handles btnOrdenarCascada.Click
        Try
            Dim izquierda As Integer
            Dim superior As Integer

            izquierda = 5
            superior = 5

            ' Only XY/polar and depth chart children are arranged. Other MDI children keep their
            ' position and size.
            For Each cForm As Form In MdiChildren

                If cForm.Name = frmGraf_XY_Polar.Name Then
                    If cForm.WindowState = FormWindowState.Minimized Then
                        'Se limpia el elemento con la estructura del repintado de regiones.
                        cForm.FormBorderStyle = FormBorderStyle.None
                    End If
                    ' The flag brackets the programmatic state, location and size changes and is
                    ' set back to False before Activate.
                    CType(cForm, frmGraf_XY_Polar).mvarActualizandoPropiedadesPorCodigo = True
                    cForm.WindowState = FormWindowState.Normal
                    cForm.Location = New Point(izquierda, superior)
                    cForm.Size = New Point(840, 520)
                    CType(cForm, frmGraf_XY_Polar).mvarActualizandoPropiedadesPorCodigo = False
                    cForm.Activate()
                    ' Each window steps 20 right and 30 down at 840 x 520. When the next top plus
                    ' 520 would pass the parent height, the column restarts at top 5 and moves 860
                    ' right. With a height of 700, the sixth window pushes top to 185, and 185 +
                    ' 520 = 705, so the seventh starts at top 5, left 985.
                    izquierda += 20
                    superior += 30
                    If superior + 520 > Me.Height Then
                        superior = 5
                        izquierda += 840 + 20
                    End If
                    ' Saved after the move so the stored layout matches the cascade.
                    Guardar_FormsMDI_Propiedades(cForm.Text, cForm.Tag, CType(cForm, frmGraf_XY_Polar).mvarTipoGrafico, cForm.Location, cForm.Size, cForm.WindowState)

                ElseIf cForm.Name = frmGraf_Profundidad.Name Then
                    If cForm.WindowState = FormWindowState.Minimized Then
                        'Se limpia el elemento con la estructura del repintado de regiones.
                        cForm.FormBorderStyle = FormBorderStyle.None
                    End If
                    CType(cForm, frmGraf_Profundidad).mvarActualizandoPropiedadesPorCodigo = True
                    cForm.WindowState = FormWindowState.Normal
                    cForm.Location = New Point(izquierda, superior)
                    cForm.Size = New Point(840, 520)
                    CType(cForm, frmGraf_Profundidad).mvarActualizandoPropiedadesPorCodigo = False
                    cForm.Activate()
                    izquierda += 20
                    superior += 30
                    If superior + 520 > Me.Height Then
                        superior = 5
                        izquierda += 840 + 20
                    End If
                    Guardar_FormsMDI_Propiedades(cForm.Text, cForm.Tag, CType(cForm, frmGraf_Profundidad).mvarTipoGrafico, cForm.Location, cForm.Size, cForm.WindowState)
                End If

            Next

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Try
                'Restauramos la señal del inicio de evento del repintado.
                For Each cForm As Form In MdiChildren
                    If cForm.Name = frmGraf_XY_Polar.Name Then
                        CType(cForm, frmGraf_XY_Polar).mvarActualizandoPropiedadesPorCodigo = False
                    End If
                Next
            Catch Exu As Exception
                'Se ignorará el error pues es irrelevante.
            End Try

        End Try
    End Sub

End Class
