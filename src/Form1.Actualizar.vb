Imports System.Threading
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Metro.MetroAppForm


    Private Sub btnActualizarNuevo_Click(sender As Object, e As EventArgs) Handles btnRecargarTodo.Click, btnActualizarNuevo.Click
        Try
            mvarProgressBarValue = 0

            ' And binds tighter than Or here, so a leftover busy flag is cleared for a dead thread
            ' only when the timer label is hidden, or shown with the timer running.
            If mvarHiloActualizarEnEjecucion = True And (lblTimerOn.Visible = False Or
                    lblTimerOn.Visible = True And tmrRecargar.Enabled = True) Then

                If HiloActualizar.IsAlive = False Then mvarHiloActualizarEnEjecucion = False
            End If

            If mvarHiloActualizarEnEjecucion = True Then
                Exit Sub
            Else
                mvarHiloActualizarEnEjecucion = True

            End If

            ' sender is an Object, so .name is late-bound. The button that raised the event
            ' decides whether a full reload is forced.
            If sender.name = btnRecargarTodo.Name Then
                HiloActualizar = New Thread(AddressOf Actualizar_TODO)
                HiloActualizar.Start(True)

            Else

                HiloActualizar = New Thread(AddressOf Actualizar_TODO)
                HiloActualizar.Start(False)

            End If

        Catch ex As Exception
            mvarHiloActualizarEnEjecucion = False
            MsgBoxOni(ex.Message, vbCritical, vbOKCancel, "")

        End Try
    End Sub

    Private Sub Actualizar_TODO(RecargarTodo As Boolean)
        Try
            mvarProgressBarValue = 0
            FuncionDeDelegado_ProgressBar(0)
            FuncionDeDelegado_ActualizarLabelInfo("")

            If IsNothing(EstacionMMB03) = True Then
                ' Every early exit clears the busy flag itself, because the button's stale-flag
                ' check does not cover every timer state.
                mvarHiloActualizarEnEjecucion = False
                FuncionDeDelegado_ActualizarLabelInfo("No hay ninguna estación activa.")
                Exit Sub

            ElseIf EstacionMMB03.Count = 0 Then
                FuncionDeDelegado_ActualizarLabelInfo("No hay datos que mostrar.")
                mvarHiloActualizarEnEjecucion = False
                Exit Sub
            End If

            ' The start gets second 0 and the end second 59, so both picked minutes are included.
            ' For example, 10:15 to 10:20 covers 10:15:00 to 10:20:59.
            Dim FechaIni As DateTime = New DateTime(dtiFechaIni.Value.Year, dtiFechaIni.Value.Month, dtiFechaIni.Value.Day, dtiFechaIni.Value.Hour, dtiFechaIni.Value.Minute, 0)
            Dim FechaFin As DateTime = New DateTime(dtiFechaFin.Value.Year, dtiFechaFin.Value.Month, dtiFechaFin.Value.Day, dtiFechaFin.Value.Hour, dtiFechaFin.Value.Minute, 59)

            If swOnOff.Value = True Then
                FuncionDeDelegado_Actualizar_FechaFin(Now)
                FechaFin = New DateTime(dtiFechaFin.Value.Year, dtiFechaFin.Value.Month, dtiFechaFin.Value.Day, dtiFechaFin.Value.Hour, dtiFechaFin.Value.Minute, 59)

            End If

            ' A slider value above 0 overrides both pickers and the switch with the last N hours
            ' ending now. For example, 6 hours at 14:32 gives 08:32:59 to 14:32:59, so the start
            ' keeps the 59 seconds.
            If sldHoras.Value > 0 Then
                FuncionDeDelegado_Actualizar_FechaFin(Now)
                FechaFin = New DateTime(dtiFechaFin.Value.Year, dtiFechaFin.Value.Month, dtiFechaFin.Value.Day, dtiFechaFin.Value.Hour, dtiFechaFin.Value.Minute, 59)
                FechaIni = FechaFin.AddHours(-1 * sldHoras.Value)
                FuncionDeDelegado_Actualizar_FechaIni(FechaIni)
            End If

            ' Both pickers on the same minute give 10:15:00 and 10:15:59. The >= test below would
            ' let that through, so it is caught here first.
            If FechaIni.AddSeconds(59) = FechaFin Then
                FuncionDeDelegado_ActualizarLabelInfo("Las fechas de inicio y fin son iguales.")
                mvarHiloActualizarEnEjecucion = False
                Exit Sub

            ElseIf FechaIni >= FechaFin Then
                FuncionDeDelegado_ActualizarLabelInfo("La Fecha inicial debe ser inferior a la Fecha final.")
                mvarHiloActualizarEnEjecucion = False
                Exit Sub
            End If

            'Determinar conjuntamente si hay que cargar los datos. Si no es un recargartodo, y las nuevas fechas, han sido tratadas antes, permitimos el ahorro de cargar el rango de fechas de nuevo. Ganamos tiempo
            RecargarTodo = Determinar_RecargarTodo(FechaIni, FechaFin, RecargarTodo)

            ' MostrarCalculando(False) means busy and shows the wait cursor; the call with True at
            ' the end restores the default cursor.
            FuncionDeDelegado_MostrarCalculando(False)

            mvarFechaIni = FechaIni
            mvarFechaFin = FechaFin
            Dim ProgressBar As Integer = 0
            Dim Incremento As Integer = 0

            'Recorremos todas las estaciones activas y mostradas
            If IsNothing(EstacionMMB03) = False Then
                ' Count is above zero here because an empty list already returned, which keeps the
                ' division safe.
                If EstacionMMB03.Count > 0 Then
                    ' Incremento is an Integer, so the share is rounded: 4 stations give 3 per
                    ' step, and four steps per station reach 48, not 50. From 25 stations up it
                    ' rounds to 0.
                    Incremento = 12.5 / EstacionMMB03.Count
                End If
            End If

            For k = 0 To EstacionMMB03.Count - 1

                'Recargamos las capas XY y Vertical de cada estación para que se mantengan marcados los cbPlotear activados, o añadir los que falten, teniendo en cuenta que 
                'al hacer un recargar todo destruimos y se hace una primera carga
                EstacionMMB03(k).Actualizar_Capas()
                FuncionDeDelegado_ProgressBar(ProgressBar)
                ProgressBar += Incremento

                ' The tree update takes no argument, so the station index is set in this field
                ' right before it and reset to -1 right after.
                mvarControlBucle_ActualizarTreeview = k
                FuncionDeDelegado_ActualizarTreeView()
                FuncionDeDelegado_ProgressBar(ProgressBar)
                ProgressBar += Incremento

                mvarControlBucle_ActualizarTreeview = -1 'No se tiene que mirar las checkbox del Treview

                EstacionMMB03(k).Actualizar_Datos_EntreFechas(FechaIni, FechaFin, RecargarTodo)

                FuncionDeDelegado_ProgressBar(ProgressBar)
                ProgressBar += Incremento

                ' Chart windows of this station are closed only on a full reload, after its data
                ' has been rebuilt.
                If RecargarTodo = True Then
                    FuncionDeDelegado_CerrarFormulario(k)
                End If
                FuncionDeDelegado_ProgressBar(ProgressBar)
                ProgressBar += Incremento
            Next

            mvarControlBucle_ActualizarTreeview = -1 'No se tiene que mirar las checkbox del Treview

            ' Open charts are redrawn once, after every station has been reloaded.
            FuncionDeDelegado_ActualizarGraficosActivos()
            FuncionDeDelegado_MostrarCalculando(True)

            ' The flag is cleared before the future-date warning, which is only informative, since
            ' loading has already run.
            mvarHiloActualizarEnEjecucion = False
            FuncionDeDelegado_ActualizarLabelInfo("")

            If FechaIni >= Now Then
                FuncionDeDelegado_ActualizarLabelInfo("La Fecha inicial supera a la Fecha actual. No se graficará nada.")

            End If

        Catch ex As Exception
            ' Reset the shared state so a failure leaves no busy flag, no wait cursor and no stale
            ' tree index.
            mvarControlBucle_ActualizarTreeview = -1

            mvarHiloActualizarEnEjecucion = False
            FuncionDeDelegado_MostrarCalculando(True)
            MsgBoxOni(ex.Message, vbCritical, vbOKCancel, "Error actualizando datos.")
        End Try
    End Sub


    ''' <summary>
    ''' Returns True only when a full reload was requested or the check fails, otherwise False. The
    ''' incoming range is always stored as the previous one.
    ''' </summary>
    Private Function Determinar_RecargarTodo(FechaIniIn As DateTime, FechaFinIn As DateTime, RecargarTodoActual As Boolean) As Boolean
        Try
            If RecargarTodoActual = True Then
                'Está indicado recargar todo, se lo creemos, refrescamos los datos de las fechas anteriores.
                mvarFechaIniAnterior = FechaIniIn
                mvarFechaFinAnterior = FechaFinIn
                Return True
            End If

            ' Year 1 means the fields still hold the default DateTime, so no previous range exists
            ' yet. The range is stored and the caller's flag, which is False at this point, is
            ' returned.
            If mvarFechaIniAnterior.Year = 1 Or mvarFechaFinAnterior.Year = 1 Then
                mvarFechaIniAnterior = FechaIniIn
                mvarFechaFinAnterior = FechaFinIn
                Return RecargarTodoActual
            End If

            'Refrescamos las fechas anteriores, sean menores o mayores, seguro que el relleno de información va a coincidir.
            mvarFechaIniAnterior = FechaIniIn
            mvarFechaFinAnterior = FechaFinIn

            Return False

        Catch ex As Exception
            ' On any failure, fall back to a full reload.
            Return True
        End Try
    End Function


    Private Sub FuncionDeDelegado_Actualizar_FechaFin(ByVal FechaIn As DateTime)
        'http://msdn.microsoft.com/es-es/library/aa645740(v=vs.71).aspx
        If InvokeRequired Then
            'Llamar con un delegado._ cuando accede por invoke. Salto de aquí a FuncionDelegada, para evitar los errores de Subprocesos cruzados
            Dim d As New Delegate_Actualizar_FechaFin(AddressOf Actualizar_FechaFin)
            ' Invoke blocks until the UI thread has run the update, so the worker can read the
            ' picker right after it returns.
            Invoke(d, New Object() {FechaIn})

        Else
            'Llamada directa si se intenta acceder por la función original, saltaría un error de Subprocesamiento cruzado
            Actualizar_FechaFin(FechaIn)

        End If
    End Sub

    Private Sub Actualizar_FechaFin(ByVal FechaIn As DateTime)
        Try
            dtiFechaFin.Value = Now
            btnFechaFin.Text = Format(dtiFechaFin.Value, SG + " HH:mm")
            btnFechaFin.Parent.Refresh()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub FuncionDeDelegado_Actualizar_FechaIni(ByVal FechaIn As DateTime)
        'http://msdn.microsoft.com/es-es/library/aa645740(v=vs.71).aspx
        If InvokeRequired Then
            'Llamar con un delegado._ cuando accede por invoke. Salto de aquí a FuncionDelegada, para evitar los errores de Subprocesos cruzados
            Dim d As New Delegate_Actualizar_FechaIni(AddressOf Actualizar_FechaIni)
            Invoke(d, New Object() {FechaIn})

        Else
            'Llamada directa si se intenta acceder por la función original, saltaría un error de Subprocesamiento cruzado
            Actualizar_FechaIni(FechaIn)

        End If
    End Sub

    Private Sub Actualizar_FechaIni(ByVal FechaIn As DateTime)
        Try
            dtiFechaIni.Value = FechaIn
            btnFechaIni.Text = Format(dtiFechaIni.Value, SG + " HH:mm")
            btnFechaIni.Parent.Refresh()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub FuncionDeDelegado_MostrarCalculando(Mostrar As Boolean)
        'http://msdn.microsoft.com/es-es/library/aa645740(v=vs.71).aspx
        If InvokeRequired Then
            'Llamar con un delegado._ cuando accede por invoke. Salto de aquí a FuncionDelegada, para evitar los errores de Subprocesos cruzados
            Dim d As New Delegate_MostrarCalculando(AddressOf MostrarCalculando)
            Invoke(d, New Object() {Mostrar})

        Else
            'Llamada directa si se intenta acceder por la función original, saltaría un error de Subprocesamiento cruzado
            MostrarCalculando(Mostrar)

        End If

    End Sub

    Private Sub MostrarCalculando(Mostrar As Boolean)
        Try
            If Mostrar = False Then
                Cursor = Cursors.WaitCursor
            Else
                Cursor = Cursors.Default
            End If


            Mostrar_Ready(Me, Mostrar)

            advEstaciones.Refresh()
            Me.Refresh()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FuncionDeDelegado_ActualizarTreeView()
        'http://msdn.microsoft.com/es-es/library/aa645740(v=vs.71).aspx
        If InvokeRequired Then
            'Llamar con un delegado._ cuando accede por invoke. Salto de aquí a FuncionDelegada, para evitar los errores de Subprocesos cruzados
            Dim d As New Delegate_ActualizarTreeView(AddressOf Actualizar_TreeView)
            Invoke(d)

        Else
            'Llamada directa si se intenta acceder por la función original, saltaría un error de Subprocesamiento cruzado
            Actualizar_TreeView()

        End If

    End Sub

    Private Sub FuncionDeDelegado_CerrarFormulario(ind As Integer)
        'Cerramos todos los formularios asociados al nodo para quitar las cosas del formulario antiguo que puedan detener la ejecución h ilo en la actualización tratando
        'de mantener el formulario y dibujar en él.
        'http://msdn.microsoft.com/es-es/library/aa645740(v=vs.71).aspx
        If InvokeRequired Then
            'Llamar con un delegado._ cuando accede por invoke. Salto de aquí a FuncionDelegada, para evitar los errores de Subprocesos cruzados
            Dim d As New Delegate_CerrarFormulario(AddressOf Cerrar_Formulario)
            Invoke(d, New Object() {ind})

        Else
            'Llamada directa si se intenta acceder por la función original, saltaría un error de Subprocesamiento cruzado
            Cerrar_Formulario(ind)

        End If
    End Sub

    Private Sub FuncionDeDelegado_ActualizarGraficosActivos()
        'http://msdn.microsoft.com/es-es/library/aa645740(v=vs.71).aspx
        If InvokeRequired Then
            'Llamar con un delegado._ cuando accede por invoke. Salto de aquí a FuncionDelegada, para evitar los errores de Subprocesos cruzados
            Dim d As New Delegate_ActualizarGraficosActivos(AddressOf Actualizar_Graficos_Activos)
            Invoke(d)

        Else
            'Llamada directa si se intenta acceder por la función original, saltaría un error de Subprocesamiento cruzado
            Actualizar_Graficos_Activos()

        End If
    End Sub

    Private Sub FuncionDeDelegado_ActualizarLabelInfo(ByVal textoIn As String)
        'http://msdn.microsoft.com/es-es/library/aa645740(v=vs.71).aspx
        If InvokeRequired Then
            'Llamar con un delegado._ cuando accede por invoke. Salto de aquí a FuncionDelegada, para evitar los errores de Subprocesos cruzados
            Dim d As New Delegate_ActualizarLabelInfo(AddressOf Actualizar_Label_Info)
            Invoke(d, New Object() {textoIn})

        Else
            'Llamada directa si se intenta acceder por la función original, saltaría un error de Subprocesamiento cruzado
            Actualizar_Label_Info(textoIn)

        End If
    End Sub


    Private Sub Actualizar_Label_Info(textoIn As String)
        Try
            ' An empty text hides the label instead of showing a blank one; the previous text
            ' stays set.
            If textoIn = "" Then
                lblInfo.Visible = False
            Else
                lblInfo.Text = "Información:  " + textoIn
                lblInfo.ForeColor = Color.Red
                lblInfo.BackColor = Color.FromArgb(255, 255, 225)
                lblInfo.Visible = True
            End If


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' With no sensor and no channel, this closes the station's chart windows. With a sensor, it
    ''' closes windows by title. A channel without a sensor closes nothing.
    ''' </summary>
    Private Sub Cerrar_Formulario(IndEst As Integer, Optional Sensor As String = "", Optional Canal As String = "")
        Try
            If Sensor = "" And Canal = "" Then
                Dim Estado As Integer = -1

                For Each f In MdiChildren
                    If f.Name = frmGraf_XY_Polar.Name Then
                        Estado = CType(f, frmGraf_XY_Polar).mvarEstadoForm
                    ElseIf f.Name = frmGraf_Profundidad.Name Then
                        Estado = CType(f, frmGraf_Profundidad).mvarEstadoForm
                    Else
                        ' Windows other than the two chart types count as Automatico.
                        Estado = TIPO_ESTADO.Automatico
                    End If

                    If IsNothing(f.Tag) = False Then
                        ' Only windows tagged with this station index and in state Automatico are closed.
                        If f.tag = IndEst And Estado = TIPO_ESTADO.Automatico Then
                            f.Close()

                        End If
                    End If
                Next
            ElseIf Sensor <> "" Then
                ' The node key is the station index and the sensor joined by "_", so 2 and "S1"
                ' give "2_S1". If no node has that key, nodo(0) throws and the error is shown.
                Dim Key As String = IndEst & "_" & Sensor
                Dim nodo = advEstaciones.Nodes.Find(Key, True)

                Dim Titulo As String = nodo(0).Parent.Text + " -  Sensor " + Sensor + ": " + Canal

                'Cerramos los antiguos
                Dim FormCerrado As Boolean = False

                ' With a channel given, windows whose title equals the full title are closed.
                If Canal <> "" Then
                    For Each f In MdiChildren
                        If f.Text = Titulo Then
                            f.Close()
                            FormCerrado = True
                        End If
                    Next
                End If

                'Cerramos las componentes
                If FormCerrado = False Then
                    For Each f In MdiChildren
                        ' Comp is what remains once Titulo is removed. Titulo + Comp equals the
                        ' window title, in effect, only when that title begins with Titulo.
                        Dim Comp = f.Text.Replace(Titulo, "") 'Buscamos si es una componente como "Uop", "Vop.."
                        If f.Text = Titulo + Comp Then
                            f.Close()
                        End If

                    Next
                End If
            End If

        Catch ex As Exception
            MsgBoxOni(ex.Message, vbCritical, vbOKCancel, "")
        End Try
    End Sub


End Class
