Imports System.Drawing.Text
Imports DevComponents.DotNetBar
Public Class frmAddEstacion

    ''' <summary>
    ''' Maps station name to its key. It is sorted, so the saved setting is always written in name
    ''' order.
    ''' </summary>
    Private lstClaves As New SortedList

    Private Sub frmAddEstacion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            'Estableciendo configuración visual
            Call Establecer_Configuracion_Color()

            'Declaraciones
            Dim sSQL As String
            Dim lClaves As String

            'Llenando estaciones
            sSQL = "SELECT DISTINCT aliasMMB03c FROM MMB03_config"
            Call Rellenar_Combo_ConConsulta(sSQL, Me.cmbEstaciones)

            'Aquí he decidido cargar el listado de nombres de estaciones y claves como configuracion del programa (ver Sub)
            'Crear un listado a partir de consultar todas las claves de las estaciones resulta inviable.

            lClaves = My.Settings.ClavesEstaciones

            ' With no saved setting the list stays empty and every station starts with a blank
            ' key.
            If lClaves = "" Then Exit Sub

            ' The setting holds one station per line, written as name, tab, key. Each line must
            ' contain a tab, or reading the key throws and the remaining lines are not loaded.
            Dim aClaves() As String = Split(lClaves, vbNewLine)

            For x As Integer = 0 To aClaves.Length - 1

                Dim aclave() As String = Split(aClaves(x), vbTab)

                ' Add throws on a repeated name, so names in the setting must be unique.
                Me.lstClaves.Add(aclave(0), aclave(1))

            Next


        Catch ex As Exception
            Call MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub Establecer_Configuracion_Color()
        Try

            Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)

            Me.Highlighter1.FocusHighlightColor = DevComponents.DotNetBar.Validator.eHighlightColor.Custom

            Me.Highlighter1.CustomHighlightColors = New Color() {Color.White, CTE_COLOR_UNIVERSO, CTE_COLOR_UNIVERSO}

            Call Generalizar_ForeColor(Me, Me.Highlighter1)

        Catch ex As Exception
            Call MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub cmbEstaciones_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbEstaciones.SelectedIndexChanged
        Try

            ' Cleared first so that a station with no saved key shows an empty box rather than the
            ' previous station's key.
            Me.txtClave.Text = ""

            For Each pair In Me.lstClaves

                If pair.key = Me.cmbEstaciones.Text Then

                    Me.txtClave.Text = pair.value

                End If

            Next

        Catch ex As Exception
            Call MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub


    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click

        Try

            If Me.cmbEstaciones.Text = "" Then

                Call MsgBoxOni("No ha seleccionado ninguna estación.", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "")

                Exit Sub

            End If


            If Me.txtClave.Text = "" Then

                Call MsgBoxOni("La clave no puede ser vacía.", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "")

                Exit Sub

            End If


            ' The list changes here, before the database check. The settings are saved only once
            ' the check passes; a rejected key gives the station back its earlier key.
            Dim ClaveAnterior As Object = Me.lstClaves(Me.cmbEstaciones.Text)
            If Me.lstClaves.IndexOfKey(Me.cmbEstaciones.Text) = -1 Then

                Me.lstClaves.Add(Me.cmbEstaciones.Text, Me.txtClave.Text)

            Else

                Select Case MsgBoxOni("¿Desea modificar la estación actual?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "Configuración")
                    Case MsgBoxResult.Yes

                        Me.lstClaves(Me.cmbEstaciones.Text) = Me.txtClave.Text

                    Case Else

                        Exit Sub

                End Select

            End If


            'Revisar si existe primero para evitar problemas posteriores
            If Not ExisteTabla_EnBBDD("MMB03_config") Then
                Call MsgBoxOni("La base de datos parece estar vacía. No hay datos para cargar.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
                Exit Sub
            End If

            'Mostramos el estado de ocupado
            Call Mostrar_Ready(Me, False)
            ' Every exit from here on must restore the cursor and the ready state.
            Me.Cursor = Cursors.WaitCursor

            'Vamos a validar la estación y clave.
            If ejecutar_consulta_string("SELECT idMMB03c FROM MMB03_config WHERE aliasMMB03c = '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Me.cmbEstaciones.Text) & "'") <> Me.txtClave.Text Then

                Call MsgBoxOni("La clave no es correcta.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
                If IsNothing(ClaveAnterior) Then Me.lstClaves.Remove(Me.cmbEstaciones.Text) Else Me.lstClaves(Me.cmbEstaciones.Text) = ClaveAnterior

                'Mostramos el estado de activo
                Me.Cursor = Cursors.Default
                Call Mostrar_Ready(Me, True)

                Exit Sub

            End If

            'Convirtiendo SortedList en string
            Dim innerText As String = ""

            For Each pair In Me.lstClaves

                innerText = innerText & pair.Key & vbTab & pair.Value & vbNewLine

            Next

            ' Drops the final vbNewLine, which is two characters. For example, "A\t1\r\nB\t2\r\n"
            ' becomes "A\t1\r\nB\t2".
            If innerText <> "" Then innerText = Mid(innerText, 1, innerText.Length - 2)

            'Asignando a la configuracion
            My.Settings.ClavesEstaciones = innerText

            'Guardamos las estaciones
            My.Settings.Save()

            '---------------------------------------------------------------------------'
            'A partir de aquí insertamos datos de la estacion a la base de datos
            '---------------------------------------------------------------------------'

            Dim iEstacion As Integer = -1

            ' Reuses the slot of a station that is already loaded under this name, so it is not
            ' added twice.
            If Not IsNothing(EstacionMMB03) Then

                For x As Integer = 0 To EstacionMMB03.Length - 1

                    If EstacionMMB03(x).MMB03_Alias = Me.cmbEstaciones.Text Then

                        iEstacion = x

                        Exit For

                    End If

                Next

            End If

            If iEstacion = -1 Then

                If IsNothing(EstacionMMB03) Then

                    ReDim Preserve EstacionMMB03(0)

                Else

                    ' Grows the array by one. With Length 3 the indices become 0..3, and the new
                    ' slot is 3.
                    ReDim Preserve EstacionMMB03(EstacionMMB03.Length)

                End If

                iEstacion = EstacionMMB03.Length - 1

            End If


            ' The key must parse as an Integer. Otherwise the conversion below throws after the
            ' settings have already been saved.
            If iEstacion > -1 Then

                'Añadimos el ID y el Alias
                EstacionMMB03(iEstacion).MMB03_ID = CType(Me.txtClave.Text, Integer)
                EstacionMMB03(iEstacion).MMB03_Alias = Me.cmbEstaciones.Text

                'Añadimos al listado de estaciones de la cinta de opciones
                Call Incluir_Estaciones_SubMenu(Me.cmbEstaciones.Text, Form1.btnAddEstacion, iEstacion)

                'Inicializando
                Form1.advEstaciones.Enabled = False
                ' The tree is disabled while the station initialises and the tree rebuilds. The
                ' Catch re-enables it if either step fails.
                EstacionMMB03(iEstacion).Inicializar()
                Form1.Actualizar_TreeView()
                Form1.advEstaciones.Enabled = True

                'Mostramos el estado de activo
                Call Mostrar_Ready(Me, True)

                Call MsgBoxOni("Estación añadida correctamente.", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "")

            End If
            'Mostramos el estado de activo
            Call Mostrar_Ready(Me, True)
            Me.Cursor = Cursors.Default

        Catch ex As Exception

            Call Mostrar_Ready(Me, True)

            Me.Cursor = Cursors.Default

            Call MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")

            Form1.advEstaciones.Enabled = True

        End Try
    End Sub
End Class
