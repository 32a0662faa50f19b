' Keeps the readings of ADCP and CTD layers as sets of parallel arrays, one slot per reading,
' whose lengths must stay equal. Redimensionar resizes every array of a layer at once, and the
' other methods build on it: EliminarAnteriores drops readings before a date by moving the rest to
' the front, EliminarPosteriores drops readings after a date by truncating, and DesplazarDerecha
' opens empty slots at the front. Both trims assume FechaHora is in ascending order, because their
' scans stop at the first reading on the kept side, and they call Inicializar when every reading
' would go. RevisarDatos rewrites a DataRow column by column, replacing DBNull with CTE_NULL and
' passing other values through CorreccionDecimal. Each method catches its own exceptions, passes
' the message to MsgBoxOni and does not rethrow, so a failure can leave the arrays or the row
' partly changed.
Imports System.Windows.Forms.DataVisualization.Charting

Partial Module ModEstructura

    Partial Structure NuevaCapa_ADCP

        ''' <summary>
        ''' Passes Index as the new upper bound to every ADCP array at once, so each ends with
        ''' Index+1 slots. Preserve keeps values up to the smaller bound, new slots start at zero or
        ''' the type's default, and an Index of -1 leaves zero-length arrays. All arrays have to be
        ''' resized together to keep their lengths equal.
        ''' </summary>
        Public Sub Redimensionar(ByVal Index As Integer)
            Try
                ReDim Preserve ts(Index), FechaHora(Index), Velocidad_Z(Index), Velocidad(Index), Direccion(Index), Amplitud(Index), Correlacion(Index)
                ReDim Preserve Amplitud_Beam1(Index), Amplitud_Beam2(Index), Amplitud_Beam3(Index), Correlacion_Beam1(Index), Correlacion_Beam2(Index), Correlacion_Beam3(Index)
            Catch ex As Exception
                ' The exception goes to MsgBoxOni and is not rethrown, so the caller carries on,
                ' possibly with only some arrays resized.
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            End Try
        End Sub

        ''' <summary>
        ''' Opens Indice empty slots at the front of every array and moves the existing readings up
        ''' by Indice. With three readings and Indice 2, the arrays grow to five, readings 0 to 2
        ''' land in slots 2 to 4, and slots 0 and 1 are zeroed. An Indice of zero or less does
        ''' nothing, and at least one reading must already exist.
        ''' </summary>
        Public Sub DesplazarDerecha(ByVal Indice As Integer)
            Try
                If IsNothing(FechaHora) OrElse FechaHora.Length = 0 Then Return

                Dim TamActual As Integer
                Dim NuevoLength As Integer
                Dim ArrayAux() As Double

                If (Indice) > 0 Then

                    ' ArrayAux only supplies zeros for the Double arrays; it has Indice+1 slots,
                    ' but only the first Indice are copied.
                    ReDim ArrayAux(Indice)
                    NuevoLength = (FechaHora.Length + Indice)
                    ' The old length is read before Redimensionar grows the arrays, because it is
                    ' the count of readings to move. NuevoLength comes from FechaHora and
                    ' TamActual from ts, so both must already have the same length.
                    TamActual = ts.Length
                    Redimensionar(NuevoLength - 1)

                    'Muevo los datos desde la posición 0 a Indice para martener los datos anteriores.
                    Array.Copy(ts, 0, ts, Indice, TamActual)
                    ' When source and destination are the same array, Array.Copy behaves as if it
                    ' went through a temporary copy, so shifting right over an overlapping range
                    ' does not overwrite readings before they move.
                    Array.Copy(FechaHora, 0, FechaHora, Indice, TamActual)
                    Array.Copy(Velocidad_Z, 0, Velocidad_Z, Indice, TamActual)
                    Array.Copy(Velocidad, 0, Velocidad, Indice, TamActual)
                    Array.Copy(Direccion, 0, Direccion, Indice, TamActual)
                    Array.Copy(Amplitud, 0, Amplitud, Indice, TamActual)
                    Array.Copy(Correlacion, 0, Correlacion, Indice, TamActual)
                    Array.Copy(Amplitud_Beam1, 0, Amplitud_Beam1, Indice, TamActual)
                    Array.Copy(Amplitud_Beam2, 0, Amplitud_Beam2, Indice, TamActual)
                    Array.Copy(Amplitud_Beam3, 0, Amplitud_Beam3, Indice, TamActual)
                    Array.Copy(Correlacion_Beam1, 0, Correlacion_Beam1, Indice, TamActual)
                    Array.Copy(Correlacion_Beam2, 0, Correlacion_Beam2, Indice, TamActual)
                    Array.Copy(Correlacion_Beam3, 0, Correlacion_Beam3, Indice, TamActual)

                    '!!! Creo que no es necesario......
                    Array.Clear(ts, 0, Indice)
                    ' After the shift, slots 0 to Indice-1 still hold the original first readings.
                    ' These lines reset them: TimeSpan and Date take their defaults, and the
                    ' Double arrays take the zeros in ArrayAux. Without them, the front slots
                    ' would repeat old data.
                    Array.Clear(FechaHora, 0, Indice)
                    Array.Copy(ArrayAux, 0, Velocidad_Z, 0, Indice)
                    Array.Copy(ArrayAux, 0, Velocidad, 0, Indice)
                    Array.Copy(ArrayAux, 0, Direccion, 0, Indice)
                    Array.Copy(ArrayAux, 0, Amplitud, 0, Indice)
                    Array.Copy(ArrayAux, 0, Correlacion, 0, Indice)
                    Array.Copy(ArrayAux, 0, Amplitud_Beam1, 0, Indice)
                    Array.Copy(ArrayAux, 0, Amplitud_Beam2, 0, Indice)
                    Array.Copy(ArrayAux, 0, Amplitud_Beam3, 0, Indice)
                    Array.Copy(ArrayAux, 0, Correlacion_Beam1, 0, Indice)
                    Array.Copy(ArrayAux, 0, Correlacion_Beam2, 0, Indice)
                    Array.Copy(ArrayAux, 0, Correlacion_Beam3, 0, Indice)

                End If

            Catch ex As Exception
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            End Try
        End Sub

        ''' <summary>
        ''' Drops every reading dated before FechaIn and keeps those equal to or after it. Readings
        ''' must be in ascending FechaHora order, because the scan stops at the first reading that
        ''' is not before FechaIn.
        ''' </summary>
        Public Sub EliminarAnteriores(ByVal FechaIn As Date)
            Try

                If IsNothing(FechaHora) OrElse FechaHora.Length = 0 Then Return

                Dim Index As Integer
                Dim TamActual As Integer

                ' If even the last reading is before FechaIn, every reading goes and Inicializar
                ' takes the place of the shift. Reaching the other branch means the last reading
                ' is kept, so at least one slot survives.
                If FechaHora(FechaHora.Length - 1) < FechaIn Then
                    Inicializar()
                Else
                    Index = -1
                    ' Index stays -1 when the first reading is already on or after FechaIn, and
                    ' then nothing moves.
                    For i As Integer = 0 To ts.Length - 1
                        If FechaHora(i) < FechaIn Then
                            Index = i
                        Else
                            Exit For
                        End If
                    Next

                    If Index >= 0 Then
                        ' Index turns from the last dropped index into the count dropped. With six
                        ' readings and the first two before FechaIn, Index becomes 2 and TamActual
                        ' 4. Slots 2 to 5 then move to 0 to 3 and the upper bound becomes 3.
                        Index += 1
                        TamActual = ts.Length - Index

                        ' Copying left over an overlapping range is handled by Array.Copy. The
                        ' stale slots left at the tail are cut off by the resize that follows.
                        Array.Copy(ts, Index, ts, 0, TamActual)
                        Array.Copy(FechaHora, Index, FechaHora, 0, TamActual)
                        Array.Copy(Velocidad_Z, Index, Velocidad_Z, 0, TamActual)
                        Array.Copy(Velocidad, Index, Velocidad, 0, TamActual)
                        Array.Copy(Direccion, Index, Direccion, 0, TamActual)
                        Array.Copy(Amplitud, Index, Amplitud, 0, TamActual)
                        Array.Copy(Correlacion, Index, Correlacion, 0, TamActual)
                        Array.Copy(Amplitud_Beam1, Index, Amplitud_Beam1, 0, TamActual)
                        Array.Copy(Amplitud_Beam2, Index, Amplitud_Beam2, 0, TamActual)
                        Array.Copy(Amplitud_Beam3, Index, Amplitud_Beam3, 0, TamActual)
                        Array.Copy(Correlacion_Beam1, Index, Correlacion_Beam1, 0, TamActual)
                        Array.Copy(Correlacion_Beam2, Index, Correlacion_Beam2, 0, TamActual)
                        Array.Copy(Correlacion_Beam3, Index, Correlacion_Beam3, 0, TamActual)

                        Redimensionar(TamActual - 1)
                    End If
                End If

            Catch ex As Exception
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            End Try
        End Sub

        ''' <summary>
        ''' Drops every reading dated after FechaIn and keeps those equal to or before it. Only the
        ''' end of the arrays changes, so a resize is enough and nothing is copied. The backward
        ''' scan assumes ascending FechaHora order.
        ''' </summary>
        Public Sub EliminarPosteriores(ByVal FechaIn As Date)
            Try
                If IsNothing(FechaHora) OrElse FechaHora.Length = 0 Then Return

                Dim Index As Integer

                ' If even the first reading is after FechaIn, no reading would be kept, so
                ' Inicializar is called and no resize happens.
                If FechaHora(0) > FechaIn Then
                    Inicializar()
                Else
                    ' Starting at ts.Length means that, when no reading is after FechaIn, Index-1 is
                    ' the current upper bound and nothing is resized.
                    Index = ts.Length
                    For i As Integer = ts.Length - 1 To 0 Step -1
                        If FechaHora(i) > FechaIn Then
                            Index = i
                        Else
                            Exit For
                        End If
                    Next

                    ' Index is now the last kept index. With six readings and the last two after
                    ' FechaIn, the scan leaves 4, this gives 3, and the arrays keep four slots. It
                    ' is at least 0 because the first reading is not after FechaIn.
                    Index -= 1

                    ' Resizes only when at least one reading was dropped.
                    If Index < (ts.Length - 1) Then
                        Redimensionar(Index)
                    End If

                End If

            Catch ex As Exception
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            End Try
        End Sub

        ''' <summary>
        ''' Rewrites eleven ADCP columns of the row in place: DBNull becomes CTE_NULL, and any other
        ''' value is replaced by what CorreccionDecimal returns. Every column name must exist in the
        ''' row's table. A missing one throws, and the catch leaves the columns before it already
        ''' rewritten and those after it untouched.
        ''' </summary>
        Public Sub RevisarDatos(ByRef dtRow As DataRow)
            Try

                If IsDBNull(dtRow("velocidadzADCP")) Then : dtRow("velocidadzADCP") = CTE_NULL
                Else : dtRow("velocidadzADCP") = CorreccionDecimal(dtRow("velocidadzADCP"))
                End If

                If IsDBNull(dtRow("velocidadADCP")) Then : dtRow("velocidadADCP") = CTE_NULL
                Else : dtRow("velocidadADCP") = CorreccionDecimal(dtRow("velocidadADCP"))
                End If

                If IsDBNull(dtRow("direccionADCP")) Then : dtRow("direccionADCP") = CTE_NULL
                Else : dtRow("direccionADCP") = CorreccionDecimal(dtRow("direccionADCP"))
                End If

                If IsDBNull(dtRow("amplitudADCP")) Then : dtRow("amplitudADCP") = CTE_NULL
                Else : dtRow("amplitudADCP") = CorreccionDecimal(dtRow("amplitudADCP"))
                End If

                If IsDBNull(dtRow("correlacionADCP")) Then : dtRow("correlacionADCP") = CTE_NULL
                Else : dtRow("correlacionADCP") = CorreccionDecimal(dtRow("correlacionADCP"))
                End If

                If IsDBNull(dtRow("amplitudBeam1ADCP")) Then : dtRow("amplitudBeam1ADCP") = CTE_NULL
                Else : dtRow("amplitudBeam1ADCP") = CorreccionDecimal(dtRow("amplitudBeam1ADCP"))
                End If

                If IsDBNull(dtRow("amplitudBeam2ADCP")) Then : dtRow("amplitudBeam2ADCP") = CTE_NULL
                Else : dtRow("amplitudBeam2ADCP") = CorreccionDecimal(dtRow("amplitudBeam2ADCP"))
                End If

                If IsDBNull(dtRow("amplitudBeam3ADCP")) Then : dtRow("amplitudBeam3ADCP") = CTE_NULL
                Else : dtRow("amplitudBeam3ADCP") = CorreccionDecimal(dtRow("amplitudBeam3ADCP"))
                End If

                If IsDBNull(dtRow("correlacionBeam1ADCP")) Then : dtRow("correlacionBeam1ADCP") = CTE_NULL
                Else : dtRow("correlacionBeam1ADCP") = CorreccionDecimal(dtRow("correlacionBeam1ADCP"))
                End If

                If IsDBNull(dtRow("correlacionBeam2ADCP")) Then : dtRow("correlacionBeam2ADCP") = CTE_NULL
                Else : dtRow("correlacionBeam2ADCP") = CorreccionDecimal(dtRow("correlacionBeam2ADCP"))
                End If

                If IsDBNull(dtRow("correlacionBeam3ADCP")) Then : dtRow("correlacionBeam3ADCP") = CTE_NULL
                Else : dtRow("correlacionBeam3ADCP") = CorreccionDecimal(dtRow("correlacionBeam3ADCP"))
                End If
            Catch ex As Exception
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            End Try
        End Sub

    End Structure

    ''' <summary>
    ''' Holds one CTD layer. The array fields from ts to VelSonido are parallel, one slot per
    ''' reading, and every method below assumes they share one length.
    ''' </summary>
    Structure NuevaCapa_CTD
        Dim idCTD As Integer
        Dim numSerie As Integer
        Dim Profundidad As Decimal
        Dim ts() As TimeSpan
        Dim FechaHora() As Date
        Dim Temperatura() As Double
        Dim Conductividad() As Double
        Dim ConductividadEsp() As Double
        Dim Presion() As Double
        Dim Oxigeno() As Double
        Dim Salinidad() As Double
        Dim VelSonido() As Double

        ''' <summary>
        ''' Sets every array to Nothing. The trimming methods treat Nothing in FechaHora as empty
        ''' and return at once.
        ''' </summary>
        Public Sub Inicializar()
            Try
                ts = Nothing
                FechaHora = Nothing
                Temperatura = Nothing
                Conductividad = Nothing
                ConductividadEsp = Nothing
                Presion = Nothing
                Oxigeno = Nothing
                Salinidad = Nothing
                VelSonido = Nothing
            Catch ex As Exception
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "Inicializando sensor: CTD")
            End Try
        End Sub

        ''' <summary>
        ''' Sets the upper bound of every CTD array to Index together, keeping values up to the
        ''' smaller bound. An Index of -1 leaves zero-length arrays.
        ''' </summary>
        Public Sub Redimensionar(ByVal Index As Integer)
            Try
                ReDim Preserve ts(Index), FechaHora(Index), Temperatura(Index), Conductividad(Index), ConductividadEsp(Index), Presion(Index), Oxigeno(Index), Salinidad(Index), VelSonido(Index)
            Catch ex As Exception
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            End Try
        End Sub

        ''' <summary>
        ''' Does the same trim as the ADCP version on the CTD arrays: readings before FechaIn are
        ''' dropped, equal ones are kept, and ascending FechaHora order is assumed. When the last
        ''' reading is earlier than FechaIn, Inicializar clears everything.
        ''' </summary>
        Public Sub EliminarAnteriores(ByVal FechaIn As Date)
            Try

                If IsNothing(FechaHora) OrElse FechaHora.Length = 0 Then Return

                Dim Index As Integer
                Dim TamActual As Integer

                If FechaHora(FechaHora.Length - 1) < FechaIn Then
                    Inicializar()
                Else
                    Index = -1
                    For i As Integer = 0 To ts.Length - 1
                        If FechaHora(i) < FechaIn Then
                            Index = i
                        Else
                            Exit For
                        End If
                    Next

                    ' Index is the last dropped slot, so adding one gives the count dropped, and
                    ' TamActual is the count kept. With five readings and the first one before
                    ' FechaIn, four readings move to slots 0 to 3.
                    If Index >= 0 Then
                        Index += 1
                        TamActual = ts.Length - Index

                        Array.Copy(ts, Index, ts, 0, TamActual)
                        Array.Copy(FechaHora, Index, FechaHora, 0, TamActual)
                        Array.Copy(Temperatura, Index, Temperatura, 0, TamActual)
                        Array.Copy(Conductividad, Index, Conductividad, 0, TamActual)
                        Array.Copy(ConductividadEsp, Index, ConductividadEsp, 0, TamActual)
                        Array.Copy(Presion, Index, Presion, 0, TamActual)
                        Array.Copy(Oxigeno, Index, Oxigeno, 0, TamActual)
                        Array.Copy(Salinidad, Index, Salinidad, 0, TamActual)
                        Array.Copy(VelSonido, Index, VelSonido, 0, TamActual)
                        ' Turns the count kept into an upper bound. The ReDims below have the same
                        ' effect as Redimensionar(TamActual), done one array at a time.
                        TamActual -= 1

                        ReDim Preserve ts(TamActual)
                        ReDim Preserve FechaHora(TamActual)
                        ReDim Preserve Temperatura(TamActual)
                        ReDim Preserve Conductividad(TamActual)
                        ReDim Preserve ConductividadEsp(TamActual)
                        ReDim Preserve Presion(TamActual)
                        ReDim Preserve Oxigeno(TamActual)
                        ReDim Preserve Salinidad(TamActual)
                        ReDim Preserve VelSonido(TamActual)
                    End If
                End If

            Catch ex As Exception
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            End Try
        End Sub
        ''' <summary>
        ''' Drops CTD readings after FechaIn by truncation only, in the same way as the ADCP
        ''' version, and keeps readings equal to FechaIn.
        ''' </summary>
        Public Sub EliminarPosteriores(ByVal FechaIn As Date)
            Try
                If IsNothing(FechaHora) OrElse FechaHora.Length = 0 Then Return

                Dim Index As Integer

                If FechaHora(0) > FechaIn Then
                    Inicializar()
                Else
                    ' Starting at ts.Length means that, when nothing is after FechaIn, Index-1
                    ' equals the current upper bound and the check below skips the resize.
                    Index = ts.Length
                    For i As Integer = ts.Length - 1 To 0 Step -1
                        If FechaHora(i) > FechaIn Then
                            Index = i
                        Else
                            Exit For
                        End If
                    Next

                    Index -= 1

                    If Index < (ts.Length - 1) Then
                        Redimensionar(Index)
                    End If

                End If
            Catch ex As Exception
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            End Try
        End Sub

        ''' <summary>
        ''' Rewrites six CTD columns of the row in place, with CTE_NULL for DBNull and
        ''' CorreccionDecimal for any other value. A missing column throws partway through, so
        ''' earlier columns stay rewritten.
        ''' </summary>
        Public Sub RevisarDatos(ByRef dtRow As DataRow)
            Try

                If IsDBNull(dtRow("temperaturaCTD")) Then : dtRow("temperaturaCTD") = CTE_NULL
                Else : dtRow("temperaturaCTD") = CorreccionDecimal(dtRow("temperaturaCTD"))
                End If

                If IsDBNull(dtRow("conductividadCTD")) Then : dtRow("conductividadCTD") = CTE_NULL
                Else : dtRow("conductividadCTD") = CorreccionDecimal(dtRow("conductividadCTD"))
                End If

                If IsDBNull(dtRow("presionCTD")) Then : dtRow("presionCTD") = CTE_NULL
                Else : dtRow("presionCTD") = CorreccionDecimal(dtRow("presionCTD"))
                End If

                If IsDBNull(dtRow("oxigenoCTD")) Then : dtRow("oxigenoCTD") = CTE_NULL
                Else : dtRow("oxigenoCTD") = CorreccionDecimal(dtRow("oxigenoCTD"))
                End If

                If IsDBNull(dtRow("salinidadCTD")) Then : dtRow("salinidadCTD") = CTE_NULL
                Else : dtRow("salinidadCTD") = CorreccionDecimal(dtRow("salinidadCTD"))
                End If

                If IsDBNull(dtRow("velocidadCTD")) Then : dtRow("velocidadCTD") = CTE_NULL
                Else : dtRow("velocidadCTD") = CorreccionDecimal(dtRow("velocidadCTD"))
                End If

            Catch ex As Exception
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            End Try
        End Sub
    End Structure

    Partial Structure NuevaCapa_OLAS
        Dim ts() As TimeSpan    'Lista de datos en formato TimeSpan (Duración estación)
        Dim FechaHora() As Date    'Lista de datos en formato Date (Fecha estación)
        ''' <summary>
        ''' Per-reading wave statistics, parallel to ts and FechaHora. This part of the structure
        ''' only declares them.
        ''' </summary>
        Dim NumOlas() As Double
        Dim AlturaSignificante() As Double
        Dim AlturaSignificante10() As Double
        Dim AlturaMedia() As Double
        Dim AlturaMaxima() As Double
        Dim PeriodoPico() As Double
        Dim Periodo3() As Double
        Dim Periodo10() As Double
        Dim PeriodoMed() As Double
        Dim PeriodoMax() As Double
        Dim DireccionMedia() As Double
        Dim DispersionMedia() As Double
    End Structure


End Module
