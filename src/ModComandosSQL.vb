Imports MySql.Data.MySqlClient


Module ModComandosSQL

#Region "Variables constantes aplicacion"
    ''8 de mayo: En el final estos parametros deben ser dinamicos y configurables por el usuario.
    Public CTE_BBDD_USUARIO As String = "mivatia"
    Public CTE_BBDD_PASS As String = "mivatia"
    ''Este parametro debe ser de configuracion
    Public RUTA As String = ""
    ''' <summary>
    ''' Both patterns render a date-time as a four-digit year, month and day separated by slashes,
    ''' followed by a 24-hour time with seconds.
    ''' </summary>
    Public formato_fechahora_sql = "yyyy/MM/dd HH:mm:ss"
    Public formato_fecha_sql As String = "yyyy/MM/dd HH:mm:ss"
    ''Tiempo de espera en consultas bd,
    ''Cambiar a cero para esperar indefinidamente,
    ''Cambiar a alto valor para despreciar limitacion de timeOut
    Public Const TIEMPO_ESPERA As Integer = 0
#End Region

#Region "Variables_Locales"
#End Region

#Region "Funciones/Metodos"
    ''' <summary>
    ''' Runs one statement that returns no rows on a fresh connection built from RUTA, and closes it
    ''' again before returning. On success it returns True. On any failure it shows the error
    ''' through MsgBoxOni, copies the same text into TextoError, and returns False. Callers can
    ''' therefore test the Boolean and read the error text without handling exceptions themselves.
    ''' </summary>
    Public Function EjecutarInstruccionSQL(ByVal OrdenSQL As String, Optional ByRef TextoError As String = "") As Boolean
        Dim conexionSQL As New MySql.Data.MySqlClient.MySqlConnection(RUTA)
        Try
            conexionSQL.Open()
            Dim comando1 As New MySql.Data.MySqlClient.MySqlCommand(OrdenSQL, conexionSQL)
            comando1.CommandTimeout = TIEMPO_ESPERA
            comando1.ExecuteNonQuery()
            ' The State check means Close is only called on a connection that actually reached the
            ' open state.
            If conexionSQL.State = ConnectionState.Open Then conexionSQL.Close()
            Return True
        Catch ex As Exception
            ' Closing is wrapped on its own so that an error while closing cannot stop the message
            ' and the False result that follow.
            Try
                conexionSQL.Close()
            Catch ex2 As Exception

            End Try
            ' Inside a Catch block, the VB Err object holds the caught exception's message, so
            ' Err.Description here is the same text as ex.Message.
            MsgBoxOni(Err.Description, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            TextoError = Err.Description
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unlike EjecutarInstruccionSQL, this neither opens nor closes the connection. The caller must
    ''' pass a connection that is already open and remains its owner. That lets several statements
    ''' run in sequence on one connection. Errors are reported and returned in the same way as in
    ''' EjecutarInstruccionSQL.
    ''' </summary>
    Public Function EjecutarInstruccionSQL_ConConexionAbiertaPreviamente(ByVal OrdenSQL As String, ByVal ConexionSQL As MySqlConnection, Optional ByRef TextoError As String = "") As Boolean
        Try
            Dim comando1 As New MySql.Data.MySqlClient.MySqlCommand(OrdenSQL, ConexionSQL)
            comando1.CommandTimeout = TIEMPO_ESPERA
            comando1.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MsgBoxOni(Err.Description, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            TextoError = Err.Description
            Return False
        End Try
    End Function

    Public Function ObtenerTabla_EntreFechas(ByVal OrdenSQL As String, ByRef DataAdapterOut As MySqlDataAdapter, ByRef Tableout As DataTable, ByVal FechaInicio As Date, ByVal FechaFin As Date) As Boolean
        Dim conexionSQL As New MySql.Data.MySqlClient.MySqlConnection(RUTA)
        Dim selectSQL As String
        Try
            conexionSQL.Open()
            selectSQL = OrdenSQL
            Dim comando As New MySqlCommand(selectSQL, conexionSQL)
            ' The adapter is first built from the plain text. The parameterized command then
            ' replaces its SelectCommand, so that Fill sends the two date values.
            Dim adaptador As New MySqlDataAdapter(selectSQL, conexionSQL)
            comando.Parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@fecha1", MySqlDbType.DateTime))
            comando.Parameters("@fecha1").Value = FechaInicio
            comando.Parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@fecha2", MySqlDbType.DateTime))
            comando.Parameters("@fecha2").Value = FechaFin
            comando.CommandTimeout = TIEMPO_ESPERA
            adaptador.SelectCommand = comando
            adaptador.Fill(Tableout)
            If conexionSQL.State = ConnectionState.Open Then conexionSQL.Close()
            Return True
        Catch ex As Exception
            conexionSQL.Close()
            Tableout = Nothing
            Return False
        End Try
    End Function

    Public Function ObtenerTabla_EntreFechas_v0(ByVal OrdenSQL As String, ByRef DataAdapterOut As MySqlDataAdapter, ByRef Tableout As DataTable, ByVal FechaInicio As Date, ByVal FechaFin As Date) As Boolean
        Dim conexionSQL As New MySql.Data.MySqlClient.MySqlConnection(RUTA)
        Dim selectSQL As String
        Try
            conexionSQL.Open()
            selectSQL = OrdenSQL
            Dim comando As New MySqlCommand(selectSQL, conexionSQL)
            Dim adaptador As New MySqlDataAdapter(selectSQL, conexionSQL)
            comando.Parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@fecha1", MySqlDbType.DateTime))
            comando.Parameters("@fecha1").Value = FechaInicio
            comando.Parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@fecha2", MySqlDbType.DateTime))
            comando.Parameters("@fecha2").Value = FechaFin
            comando.CommandTimeout = TIEMPO_ESPERA
            adaptador.SelectCommand = comando
            adaptador.Fill(Tableout)
            If conexionSQL.State = ConnectionState.Open Then conexionSQL.Close()
            Return True
        Catch ex As Exception
            conexionSQL.Close()
            Tableout = Nothing
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns a new table with dtIn's columns, holding only the rows that match filtro, in the
    ''' order given by sort. Both strings use DataTable.Select expression syntax, so an empty filter
    ''' keeps every row and an empty sort keeps the current order. On a bad expression it shows a
    ''' message, restores the default cursor and returns Nothing, so callers must check for Nothing.
    ''' </summary>
    Public Function FiltrarDataTable(ByVal dtIn As DataTable, ByVal filtro As String, ByVal sort As String) As DataTable
        Dim dtReturn As DataTable

        Try
            ' Clone copies the schema (columns and constraints) but no rows, so the result starts
            ' empty.
            dtReturn = dtIn.Clone()
            ''3 contienen error en profundidad: 00598,06725,07169
            ''661 contienen error en latitud 03212
            ''144 contienen error en longitud 02837
            Dim result As DataRow() = dtIn.Select(filtro, sort)

            For Each CurrentRow As DataRow In result
                ' ImportRow copies each row's values and RowState into dtReturn; the original rows
                ' stay in dtIn.
                dtReturn.ImportRow(CurrentRow)
            Next

            Return dtReturn

        Catch ex As Exception
            MsgBoxOni("Error al FiltrarDataTable. " & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Cursor.Current = Cursors.Default
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Loads the query result into a brand-new DataTable and hands back the adapter in
    ''' DataAdapterOut. Because a command builder is attached to that adapter, the caller can later
    ''' use it to write changes back to the database. Any table the caller passed in is replaced
    ''' rather than filled. Returns True on success, and False after closing the connection on
    ''' failure.
    ''' </summary>
    Public Function ObtenerTabla(ByVal OrdenSQL As String, ByRef DataAdapterOut As MySqlDataAdapter, ByRef Tableout As DataTable) As Boolean
        Dim conexionSQL As New MySql.Data.MySqlClient.MySqlConnection(RUTA)
        Try
            conexionSQL.Open()
            DataAdapterOut = New MySqlDataAdapter(OrdenSQL, conexionSQL)
            Dim commandBuilder As MySqlCommandBuilder = New MySqlCommandBuilder(DataAdapterOut)
            commandBuilder.QuotePrefix = "["
            commandBuilder.QuoteSuffix = "]"
            ' AddWithKey loads primary-key information along with the columns. The command builder
            ' needs that key to generate update and delete commands, and it also lets Rows.Find
            ' work on the result.
            DataAdapterOut.MissingSchemaAction = MissingSchemaAction.AddWithKey
            ''Cadena de texto en vez de DataTable
            Tableout = New DataTable
            ' Both sides are upper-cased, so the match ignores case and can occur anywhere in the
            ' text. Matching queries get 300 seconds; every other query keeps the command's
            ' default timeout, because TIEMPO_ESPERA is not applied in this method.
            If InStr(UCase(OrdenSQL), UCase("Select DATE_FORMAT(ztbl")) > 0 Then
                DataAdapterOut.SelectCommand.CommandTimeout = 300
            End If
            DataAdapterOut.Fill(Tableout)
            If conexionSQL.State = ConnectionState.Open Then conexionSQL.Close()
            Return True
        Catch ex As Exception
            ' Errors whose message contains the text SSPI are not shown to the user, but the
            ' method still returns False for them.
            If InStr(ex.Message, "SSPI") = 0 Then
                MsgBoxOni("Error en la consulta: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "Error de acceso a bd")
            End If
            conexionSQL.Close()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same as EjecutarInstruccionSQLentrefechas, except that the statement runs inside a
    ''' transaction that is committed once it finishes. If execution throws, Commit is never
    ''' reached, and closing the connection discards the uncommitted work.
    ''' </summary>
    Public Function EjecutarInstruccionSQLentrefechasInnoDB(ByVal OrdenSQL As String, ByVal fecha_inicial As Date, ByVal fecha_final As Date) As Boolean
        ' The variable is declared without a value. If the constructor rejects RUTA, it stays
        ' Nothing, which is why the Catch checks IsNothing before closing.
        Dim conexionSQL As MySql.Data.MySqlClient.MySqlConnection
        Try
            conexionSQL = New MySql.Data.MySqlClient.MySqlConnection(RUTA)
            conexionSQL.Open()
            Dim myTrans As MySqlTransaction = conexionSQL.BeginTransaction()
            Dim comando1 As New MySql.Data.MySqlClient.MySqlCommand(OrdenSQL, conexionSQL)
            comando1.Parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@fecha1", MySqlDbType.DateTime))
            comando1.Parameters("@fecha1").Value = fecha_inicial
            comando1.Parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@fecha2", MySqlDbType.DateTime))
            comando1.Parameters("@fecha2").Value = fecha_final
            comando1.CommandTimeout = TIEMPO_ESPERA
            comando1.ExecuteNonQuery()
            myTrans.Commit()
            If conexionSQL.State = ConnectionState.Open Then conexionSQL.Close()
            Return True
        Catch ex As Exception
            If Not IsNothing(conexionSQL) Then conexionSQL.Close()
            MsgBoxOni(Err.Description, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Return False
        End Try
    End Function

    Public Function EjecutarInstruccionSQLentrefechas(ByVal OrdenSQL As String, ByVal fecha_inicial As Date, ByVal fecha_final As Date) As Boolean
        Dim conexionSQL As MySql.Data.MySqlClient.MySqlConnection
        Try
            conexionSQL = New MySql.Data.MySqlClient.MySqlConnection(RUTA)
            conexionSQL.Open()
            Dim comando1 As New MySql.Data.MySqlClient.MySqlCommand(OrdenSQL, conexionSQL)
            comando1.Parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@fecha1", MySqlDbType.DateTime))
            comando1.Parameters("@fecha1").Value = fecha_inicial
            comando1.Parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@fecha2", MySqlDbType.DateTime))
            comando1.Parameters("@fecha2").Value = fecha_final
            comando1.CommandTimeout = TIEMPO_ESPERA
            comando1.ExecuteNonQuery()
            If conexionSQL.State = ConnectionState.Open Then conexionSQL.Close()
            Return True
        Catch ex As Exception
            If Not IsNothing(conexionSQL) Then conexionSQL.Close()
            MsgBoxOni(Err.Description, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Return False
        End Try
    End Function
    Public Function EjecutarInstruccionSQLentrefechas1parametro(ByVal OrdenSQL As String, ByVal fecha_inicial As Date, ByVal fecha_final As Date, ByVal parametro1 As String) As Boolean
        Dim conexionSQL As MySql.Data.MySqlClient.MySqlConnection
        Try
            conexionSQL = New MySql.Data.MySqlClient.MySqlConnection(RUTA)
            conexionSQL.Open()
            Dim comando1 As New MySql.Data.MySqlClient.MySqlCommand(OrdenSQL, conexionSQL)
            comando1.Parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@fecha1", MySqlDbType.DateTime))
            comando1.Parameters("@fecha1").Value = fecha_inicial
            comando1.Parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@fecha2", MySqlDbType.DateTime))
            comando1.Parameters("@fecha2").Value = fecha_final
            comando1.Parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@parametro1", MySqlDbType.String))
            comando1.Parameters("@parametro1").Value = parametro1
            comando1.CommandTimeout = TIEMPO_ESPERA
            comando1.ExecuteNonQuery()
            If conexionSQL.State = ConnectionState.Open Then conexionSQL.Close()
            Return True
        Catch ex As Exception
            If Not IsNothing(conexionSQL) Then conexionSQL.Close()
            MsgBoxOni(Err.Description, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Return False
        End Try
    End Function
    Public Function EjecutarInstruccionSQLentrefechas2parametros(ByVal OrdenSQL As String, ByVal fecha_inicial As Date, ByVal fecha_final As Date, ByVal parametro1 As Double, ByVal parametro2 As Double) As Boolean
        Dim conexionSQL As MySql.Data.MySqlClient.MySqlConnection
        Try
            conexionSQL = New MySql.Data.MySqlClient.MySqlConnection(RUTA)
            conexionSQL.Open()
            Dim comando1 As New MySql.Data.MySqlClient.MySqlCommand(OrdenSQL, conexionSQL)
            comando1.Parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@fecha1", MySqlDbType.DateTime))
            comando1.Parameters("@fecha1").Value = fecha_inicial
            comando1.Parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@fecha2", MySqlDbType.DateTime))
            comando1.Parameters("@fecha2").Value = fecha_final
            comando1.Parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@parametro1", MySqlDbType.Double))
            comando1.Parameters("@parametro1").Value = parametro1
            comando1.Parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@parametro2", MySqlDbType.Double))
            comando1.Parameters("@parametro2").Value = parametro2
            comando1.CommandTimeout = TIEMPO_ESPERA
            comando1.ExecuteNonQuery()
            If conexionSQL.State = ConnectionState.Open Then conexionSQL.Close()
            Return True
        Catch ex As Exception
            If Not IsNothing(conexionSQL) Then conexionSQL.Close()
            MsgBoxOni(Err.Description, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Return False
        End Try
    End Function
    Public Function EjecutarInstruccionSQLentrefechas3parametros(ByVal OrdenSQL As String, ByVal fecha_inicial As Date, ByVal fecha_final As Date, ByVal parametro1 As Double, ByVal parametro2 As Double, ByVal parametro3 As String) As Boolean
        Dim conexionSQL As MySql.Data.MySqlClient.MySqlConnection
        Try
            conexionSQL = New MySql.Data.MySqlClient.MySqlConnection(RUTA)
            conexionSQL.Open()
            Dim comando1 As New MySql.Data.MySqlClient.MySqlCommand(OrdenSQL, conexionSQL)
            comando1.Parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@fecha1", MySqlDbType.DateTime))
            comando1.Parameters("@fecha1").Value = fecha_inicial
            comando1.Parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@fecha2", MySqlDbType.DateTime))
            comando1.Parameters("@fecha2").Value = fecha_final
            comando1.Parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@parametro1", MySqlDbType.Double))
            comando1.Parameters("@parametro1").Value = parametro1
            comando1.Parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@parametro2", MySqlDbType.Double))
            comando1.Parameters("@parametro2").Value = parametro2
            comando1.Parameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@parametro3", MySqlDbType.String))
            comando1.Parameters("@parametro3").Value = parametro3
            comando1.CommandTimeout = TIEMPO_ESPERA
            comando1.ExecuteNonQuery()
            If conexionSQL.State = ConnectionState.Open Then conexionSQL.Close()
            Return True
        Catch ex As Exception
            If Not IsNothing(conexionSQL) Then conexionSQL.Close()
            MsgBoxOni(Err.Description, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Inserts one row into IMAGENES for the given idMMB03, binding the same byte array to all four
    ''' image columns. The date is written as yyyy-MM-dd. The time is built from Now's hour, minute
    ''' and second without zero-padding, so 09:05:03 is sent as 9:5:3.
    ''' </summary>
    Public Function EjecutarInstruccionSQL_GuardarImagen(ByVal IdMMB03 As Integer, ByVal parametroIn() As Byte) As Boolean
        Dim conexionSQL As MySql.Data.MySqlClient.MySqlConnection
        Dim sConsultaSQL As String
        Try
            conexionSQL = New MySql.Data.MySqlClient.MySqlConnection(RUTA)
            conexionSQL.Open()
            sConsultaSQL = "INSERT INTO IMAGENES (idMMB03, fechaIMAGEN, horaIMAGEN, dataIMAGEN_01, dataIMAGEN_02, dataIMAGEN_03, dataIMAGEN_04, usuarioIMAGEN) VALUES (" & IdMMB03 & ", '" & Format(Now, "yyyy-MM-dd") & "', '" & CStr(Now.Hour) & ":" & CStr(Now.Minute) & ":" & CStr(Now.Second) & "', @parametro1, @parametro2, @parametro3, @parametro4, 'usuario_demo')"
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand
            Try
                cmd.CommandText = sConsultaSQL
                cmd.Connection = conexionSQL
                With cmd
                    ' AddWithValue infers the parameter type from the value, so a Byte() array is
                    ' sent as binary data.
                    .Parameters.AddWithValue("@parametro1", parametroIn)
                    .Parameters.AddWithValue("@parametro2", parametroIn)
                    .Parameters.AddWithValue("@parametro3", parametroIn)
                    .Parameters.AddWithValue("@parametro4", parametroIn)
                    .ExecuteNonQuery() 'ejecutamos la consulta'  
                End With

            Catch exBD As Exception
                ' An execution error returns False here, but the Finally block below still closes
                ' the connection before the method exits.
                MsgBoxOni(exBD.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
                Return False
            Finally
                conexionSQL.Close()
            End Try

            Return True
        Catch ex As Exception
            ' This outer Catch handles failures before the command runs, such as a bad RUTA or a
            ' failed Open.
            MsgBoxOni(Err.Description, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Escapes backslash, single quote and double quote with a leading backslash, so the text can
    ''' be placed inside a quoted SQL literal. The backslash must be replaced first. For example,
    ''' a\b'c becomes a\\b'c and then a\\b\'c. If the quote were escaped first, its new backslash
    ''' would be doubled on the next step, leaving the quote unescaped.
    ''' </summary>
    Public Function EscaparCadena(ByVal cadenaIn As String) As String
        Dim cadenaSalida As String
        cadenaSalida = Replace(cadenaIn, "\", "\\")
        cadenaSalida = Replace(cadenaSalida, "'", "\'")
        cadenaSalida = Replace(cadenaSalida, Chr(34), "\" & Chr(34))
        Return cadenaSalida
    End Function

    ''' <summary>
    ''' Removes every row from the named table. The name is concatenated into the statement as
    ''' given. Errors are shown but not returned, so the caller cannot tell whether the table was
    ''' emptied.
    ''' </summary>
    Public Sub vaciar_tabla_aux(ByVal nombre_tabla As String)
        Dim consulta As String = ""
        Dim conexion_local As MySqlConnection = Nothing
        Try
            consulta = "DELETE FROM " & nombre_tabla
            conexion_local = New MySqlConnection(RUTA)
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(consulta, conexion_local)
            cmd.CommandTimeout = TIEMPO_ESPERA
            conexion_local.Open()
            cmd.ExecuteNonQuery()
            conexion_local.Close()
        Catch ex As Exception
            If Not IsNothing(conexion_local) Then conexion_local.Close()
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the query yields at least one row, reading only the first row. On an error
    ''' it shows a message and also returns False, so False can mean either an empty result or a
    ''' failure.
    ''' </summary>
    Public Function ComprobarTieneDatos(ByVal OrdenSQL As String) As Boolean
        Dim conexionSQL As MySql.Data.MySqlClient.MySqlConnection = Nothing
        Try
            conexionSQL = New MySql.Data.MySqlClient.MySqlConnection(RUTA)
            Dim comando1 As New MySql.Data.MySqlClient.MySqlCommand(OrdenSQL, conexionSQL)
            Dim reader As MySqlDataReader
            conexionSQL.Open()
            reader = comando1.ExecuteReader
            If reader.Read() Then
                ComprobarTieneDatos = True
            Else
                ComprobarTieneDatos = False
            End If
            reader.Close()
            conexionSQL.Close()
        Catch ex As Exception
            If Not IsNothing(conexionSQL) Then conexionSQL.Close()
            MsgBoxOni(Err.Description, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the first column of the first row as text. Both an empty result and a NULL value
    ''' give an empty string. There is no Try block, so connection or query errors propagate to the
    ''' caller as exceptions.
    ''' </summary>
    Public Function ejecutar_consulta_string(ByVal consulta As String) As String
        Dim conexionSQL As New MySql.Data.MySqlClient.MySqlConnection(RUTA)
        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(consulta, conexionSQL)
        conexionSQL.Open()
        Dim reader As MySqlDataReader
        reader = cmd.ExecuteReader
        If reader.Read Then
            If Not IsDBNull(reader.Item(0)) Then
                ejecutar_consulta_string = reader.GetString(0)
            Else
                ejecutar_consulta_string = ""
            End If
        Else
            ejecutar_consulta_string = ""
        End If
        reader.Close()
        conexionSQL.Close()
    End Function

    ''' <summary>
    ''' Returns the first column of the first row as a Double. The value is read as text and
    ''' converted with CType, so text that is not numeric throws InvalidCastException. No rows and
    ''' NULL both return 0, which cannot be told apart from a real zero.
    ''' </summary>
    Public Function ejecutar_consulta_double(ByVal consulta As String) As Double
        Dim conexionSQL As New MySql.Data.MySqlClient.MySqlConnection(RUTA)
        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(consulta, conexionSQL)
        conexionSQL.Open()
        Dim reader As MySqlDataReader
        reader = cmd.ExecuteReader
        If reader.Read Then
            If Not IsDBNull(reader.Item(0)) Then
                ejecutar_consulta_double = CType(reader.GetString(0), Double)
            Else
                ejecutar_consulta_double = 0
            End If
        Else
            ejecutar_consulta_double = 0
        End If
        reader.Close()
        conexionSQL.Close()
    End Function

    Public Sub BorrarFicheros(ByVal Directorio As String)
        Try
            ' The wildcard is appended directly, so Directorio must end with a path separator. For
            ' example, C:\tmp becomes C:\tmp*.*, which matches files in C:\ whose names start with
            ' tmp. Kill deletes only files, and every error is ignored, including the one Kill
            ' raises when no file matches.
            Kill(Directorio & "*.*")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Replaces the combo's items with the first column of every row the query returns. Rows whose
    ''' value is NULL are skipped, and each value is added as a string. Errors are shown, and the
    ''' combo may be left empty or partly filled.
    ''' </summary>
    Public Sub Rellenar_Combo_ConConsulta(ByVal consulta As String, ByRef comboIn As ComboBox)
        Dim conexionSQL As MySql.Data.MySqlClient.MySqlConnection = Nothing
        Try
            If comboIn.Items.Count > 0 Then
                comboIn.Items.Clear()
            End If
            conexionSQL = New MySql.Data.MySqlClient.MySqlConnection(RUTA)
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(consulta, conexionSQL)
            conexionSQL.Open()
            Dim reader As MySqlDataReader
            reader = cmd.ExecuteReader
            If reader.HasRows Then
                While reader.Read
                    If Not IsDBNull(reader.Item(0)) Then
                        comboIn.Items.Add(reader.GetString(0))
                    End If
                End While
            End If
            reader.Close()
            conexionSQL.Close()
        Catch ex As Exception
            If Not IsNothing(conexionSQL) Then conexionSQL.Close()
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the supplied connection string instead of RUTA, so a candidate string can be tested
    ''' without changing RUTA. It returns True only if the connection actually reaches the open
    ''' state, and it closes the connection again before returning.
    ''' </summary>
    Public Function ProbarConexionConBD(ByVal cadenaconexion As String) As Boolean
        Dim ms_con As New MySql.Data.MySqlClient.MySqlConnection(cadenaconexion)

        Try
            ms_con.Open()
            If ms_con.State = ConnectionState.Open Then
                ms_con.Close()
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ms_con.Close()
            Return False
        End Try
    End Function
    ''28 de mayo: Mirar si al final no se produce ningun error grave.
    Public Function ExisteTabla_EnBBDD(ByVal NombreTabla As String) As Boolean
        Dim DatosBD() As String
        Dim dtOut As DataTable
        Dim Consulta_Tablas_String As String
        Dim daOut As MySqlDataAdapter

        Try
            ' The database name is taken as the text before the first semicolon once Database= is
            ' removed. This works only when RUTA begins with the database entry. For example,
            ' Database=obs;Server=h;... gives obs. If RUTA begins with Server=h, the value becomes
            ' Server=h, SHOW FULL TABLES fails, and the method returns False.
            DatosBD = Strings.Split(RUTA.Replace("Database=", ""), ";")
            If DatosBD.Length > 0 Then
                ' An empty RUTA splits into a single empty element, which triggers this message
                ' and returns False.
                If DatosBD(0) = "" Then
                    MsgBoxOni("La conexión a la base de datos no se ha realizado correctamente. Revise los datos.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
                    Return False
                End If
            End If
            Consulta_Tablas_String = "SHOW FULL TABLES FROM " & DatosBD(0)
            dtOut = New DataTable
            daOut = New MySqlDataAdapter
            ' When ObtenerTabla fails it shows its own message, and this method then falls through
            ' to return False.
            If ObtenerTabla(Consulta_Tablas_String, daOut, dtOut) Then
                If dtOut.Rows.Count > 0 Then
                    For i = 0 To dtOut.Rows.Count - 1
                        ' The first column of SHOW FULL TABLES holds the table name, and both
                        ' sides are lower-cased so the match ignores case.
                        If LCase(dtOut.Rows(i).ItemArray(0)) = LCase(NombreTabla) Then
                            Return True
                        End If
                    Next
                End If
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills Tableout with the result of ConsultaGlobalIn after first building a temporary table,
    ''' ztbl_tmp_mini_local, that the query can use. The temporary table holds only the distinct
    ''' timestamps of one station and sensor, within the row range for the given dates. MySQL
    ''' temporary tables are visible only to the connection that created them. For that reason the
    ''' drop, create, insert, the caller's query and the final drop must all run on the same
    ''' conexionSQL. The caller's query cannot go through ObtenerTabla, which opens its own
    ''' connection.
    ''' </summary>
    Public Function ObtenerTabla_FormatoEspecial_TablaTemporalLocal_Graficos(ByVal ConsultaGlobalIn As String, ByVal IdMMB03 As String, ByVal Sensor As CTE_SENSORES, ByVal FechaIni As Date, ByVal fechaFin As Date, ByRef Tableout As DataTable) As Boolean
        Dim conexionSQL As New MySql.Data.MySqlClient.MySqlConnection(RUTA)
        Dim comando1 As MySql.Data.MySqlClient.MySqlCommand
        Dim ComandoInsert As String
        Dim adaptador As MySqlDataAdapter
        Dim selectSQL As String

        Try
            adaptador = New MySqlDataAdapter
            conexionSQL.Open()
            ''borro tabla temporal si la hubiera
            comando1 = New MySql.Data.MySqlClient.MySqlCommand("DROP TEMPORARY TABLE IF EXISTS ztbl_tmp_mini_local", conexionSQL)
            comando1.CommandTimeout = TIEMPO_ESPERA
            comando1.ExecuteNonQuery()
            ' LIMIT 0 copies the column structure of ztbl_tmp without any rows.
            comando1 = New MySql.Data.MySqlClient.MySqlCommand("CREATE TEMPORARY TABLE ztbl_tmp_mini_local SELECT * FROM ztbl_tmp LIMIT 0", conexionSQL)
            comando1.CommandTimeout = TIEMPO_ESPERA
            comando1.ExecuteNonQuery()
            ''Rellenamos tabla con solo las fechas necesarias.
            ComandoInsert = RellenarTablaTemporal_ddtt(IdMMB03, Sensor, FechaIni, fechaFin)
            comando1 = New MySql.Data.MySqlClient.MySqlCommand(ComandoInsert, conexionSQL)
            comando1.CommandTimeout = TIEMPO_ESPERA
            comando1.ExecuteNonQuery()
            selectSQL = ConsultaGlobalIn
            adaptador = New MySqlDataAdapter(selectSQL, conexionSQL)

            Dim commandBuilder As MySqlCommandBuilder = New MySqlCommandBuilder(adaptador)
            commandBuilder.QuotePrefix = "["
            commandBuilder.QuoteSuffix = "]"
            adaptador.MissingSchemaAction = MissingSchemaAction.AddWithKey

            Tableout = New DataTable
            ' Queries that mention the temporary table get a 300-second timeout. Any other query
            ' keeps the command's default timeout.
            If InStr(UCase(selectSQL), UCase("ztbl_tmp_mini_local")) > 0 Then
                adaptador.SelectCommand.CommandTimeout = 300
            End If
            adaptador.Fill(Tableout)

            Try
                ' A failure to drop the table is ignored. The temporary table is discarded anyway
                ' when the connection closes.
                comando1 = New MySql.Data.MySqlClient.MySqlCommand("DROP TEMPORARY TABLE IF EXISTS ztbl_tmp_mini_local", conexionSQL)
                comando1.CommandTimeout = TIEMPO_ESPERA
                comando1.ExecuteNonQuery()
            Catch ex As Exception

            End Try
            If conexionSQL.State = ConnectionState.Open Then conexionSQL.Close()
            Return True
        Catch ex As Exception
            ' The message includes the full query text, which helps show which chart query failed.
            ' As in ObtenerTabla, errors mentioning SSPI are not shown.
            If InStr(ex.Message, "SSPI") = 0 Then
                MsgBoxOni("Error en la consulta: " & vbNewLine & ConsultaGlobalIn & vbNewLine & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "Error de acceso a bd")
            End If
            conexionSQL.Close()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds an INSERT ... SELECT that copies the distinct timestamps, aliased ddtt, of one
    ''' station into ztbl_tmp_mini_local. The values from GetLimiteNumFilas are used as inclusive
    ''' lower and upper bounds on the sensor table's numfila column. ADCP and CTD also convert
    ''' IdMMB03 to an Integer, so non-numeric text throws here.
    ''' </summary>
    Private Function RellenarTablaTemporal_ddtt(ByVal IdMMB03 As String, ByVal Sensor As CTE_SENSORES, ByVal FechaIni As Date, ByVal fechaFin As Date) As String
        Dim ConsultaString As String
        Dim NumFilasMaxMinArray() As Integer
        Dim CadenaCamposProfundidades As String
        Try
            ConsultaString = ""
            ' The station's position in EstacionMMB03(0), the sensor's name and both dates are
            ' passed on. Element 0 of the returned array is used as the lower bound and element 1
            ' as the upper bound.
            NumFilasMaxMinArray = GetLimiteNumFilas(EstacionMMB03(0).IndexOf(IdMMB03), Sensor.ToString, FechaIni, fechaFin)
            Select Case Sensor
                Case CTE_SENSORES.ADCP
                    CadenaCamposProfundidades = Generar_Consulta_Profundidades_ADCP(CType(IdMMB03, Integer))
                    ' The depth condition text is inserted between AND and idMMB03. It must
                    ' therefore be empty or supply complete conditions that end with a connector,
                    ' or the SQL is invalid.
                    ConsultaString = "SELECT DISTINCT ADCP_datos.datetimeADCP AS ddtt FROM ADCP_datos WHERE '" & NumFilasMaxMinArray(0) & "' <= ADCP_datos.numfilaADCP AND ADCP_datos.numfilaADCP <= '" & NumFilasMaxMinArray(1) & "' AND " & CadenaCamposProfundidades & " idMMB03 ='" & EscaparCadena(IdMMB03) & "'  ORDER BY ddtt DESC"
                Case CTE_SENSORES.CTD
                    CadenaCamposProfundidades = Generar_Consulta_Profundidades_CTD(CType(IdMMB03, Integer))
                    ConsultaString = "SELECT DISTINCT CTD_datos.datetimeCTD AS ddtt FROM CTD_datos WHERE '" & NumFilasMaxMinArray(0) & "' <= CTD_datos.numfilaCTD AND CTD_datos.numfilaCTD <= '" & NumFilasMaxMinArray(1) & "' AND " & CadenaCamposProfundidades & " idMMB03 ='" & EscaparCadena(IdMMB03) & "' ORDER BY ddtt DESC"
                Case CTE_SENSORES.OLAS
                    ConsultaString = "SELECT DISTINCT OLAS_datos.datetimeOLAS AS ddtt FROM OLAS_datos WHERE '" & NumFilasMaxMinArray(0) & "' <= OLAS_datos.numfilaOLAS AND OLAS_datos.numfilaOLAS <= '" & NumFilasMaxMinArray(1) & "' AND idMMB03 ='" & EscaparCadena(IdMMB03) & "' ORDER BY ddtt DESC"
                Case CTE_SENSORES.METEO
                    ConsultaString = "SELECT DISTINCT METEO_datos.datetimeMETEO AS ddtt FROM METEO_datos WHERE '" & NumFilasMaxMinArray(0) & "' <= METEO_datos.numfilaMETEO AND METEO_datos.numfilaMETEO <= '" & NumFilasMaxMinArray(1) & "' AND idMMB03 ='" & EscaparCadena(IdMMB03) & "' ORDER BY ddtt DESC"

                Case CTE_SENSORES.MMB03
                    ConsultaString = "SELECT DISTINCT MMB03_datos.datetimeMMB03 AS ddtt FROM MMB03_datos WHERE '" & NumFilasMaxMinArray(0) & "' <= MMB03_datos.numfilaMMB03 AND MMB03_datos.numfilaMMB03 <= '" & NumFilasMaxMinArray(1) & "' AND idMMB03 ='" & EscaparCadena(IdMMB03) & "' ORDER BY ddtt DESC"

            End Select

            ' A sensor not handled above leaves ConsultaString empty. The result is then an INSERT
            ' with no SELECT, which fails when the caller executes it and is reported through that
            ' caller's Catch.
            ConsultaString = "INSERT INTO ztbl_tmp_mini_local (ddtt) " & ConsultaString
            Return ConsultaString
        Catch ex As Exception
            ' Throw without an argument rethrows the original exception with its stack trace, so
            ' the caller's Catch shows the underlying error.
            Throw
        End Try
    End Function
#End Region

End Module
