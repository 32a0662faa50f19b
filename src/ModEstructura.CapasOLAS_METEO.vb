' Keeps time-series sensor layers for waves and meteorology as sets of parallel arrays, one array
' per measured variable, where position i in every array describes the same sample. Each structure
' can clear all arrays, resize them together to a given upper bound, and trim samples before or
' after a date by searching FechaHora, which the trimming methods assume is sorted ascending. The
' wave structure can also rewrite the wave columns of a DataRow in place, replacing DBNull and
' passing the other values through CorreccionDecimal. Every method catches its own exceptions and
' reports them through MsgBoxOni instead of rethrowing, so callers get no error signal.
Partial Module ModEstructura

    Partial Public Structure NuevaCapa_OLAS

        ''' <summary>
        ''' Drops every array back to Nothing, so after this call the layer holds no samples and the
        ''' trimming methods return at their IsNothing check.
        ''' </summary>
        Public Sub Inicializar()
            Try
                ts = Nothing
                FechaHora = Nothing
                NumOlas = Nothing
                AlturaSignificante = Nothing
                AlturaSignificante10 = Nothing
                AlturaMedia = Nothing
                AlturaMaxima = Nothing
                PeriodoPico = Nothing
                Periodo3 = Nothing
                Periodo10 = Nothing
                PeriodoMed = Nothing
                PeriodoMax = Nothing
                DireccionMedia = Nothing
                DispersionMedia = Nothing


            Catch exc As Exception
                MsgBoxOni(exc.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "Inicializando sensor: OLAS")
            End Try
        End Sub
        '------------------------------------------------------------------------------
        'Redimensiona todas las variables
        Public Sub Redimensionar(Index As Integer)

            Try
                ' Index is an upper bound, not a length: Redimensionar(4) leaves five elements,
                ' keeping existing values and giving new slots default values; every array gets
                ' the same bound so positions stay aligned.
                ReDim Preserve ts(Index)
                ReDim Preserve FechaHora(Index)
                ReDim Preserve NumOlas(Index)
                ReDim Preserve AlturaSignificante(Index)
                ReDim Preserve AlturaSignificante10(Index)
                ReDim Preserve AlturaMedia(Index)
                ReDim Preserve AlturaMaxima(Index)
                ReDim Preserve PeriodoPico(Index)
                ReDim Preserve Periodo3(Index)
                ReDim Preserve Periodo10(Index)
                ReDim Preserve PeriodoMed(Index)
                ReDim Preserve PeriodoMax(Index)
                ReDim Preserve DireccionMedia(Index)
                ReDim Preserve DispersionMedia(Index)

            Catch exc As Exception
                MsgBoxOni(exc.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            End Try

        End Sub
        '----------------------------------------------------------------------------------
        'elimina todos los elementos anteriores a la fecha
        Public Sub EliminarAnteriores(FechaIn As DateTime)

            ' Ends as the position of the last sample dated strictly before FechaIn, and stays -1
            ' when the first sample already reaches FechaIn.
            Dim Index As Integer = -1

            Try

                If IsNothing(FechaHora) Then
                    Exit Sub
                End If

                If FechaHora.Length = 0 Then
                    Exit Sub
                End If

                ' With ascending dates, a last sample older than FechaIn means every sample is
                ' older, so the whole layer is cleared instead of shifted.
                If FechaHora(FechaHora.Length - 1) < FechaIn Then
                    Inicializar()
                    Exit Sub
                End If

                'Buscamos el primer elemento que sea mayor o igual
                'a la fecha y el anterior
                For cont As Integer = 0 To ts.Length - 1
                    ' Samples dated exactly FechaIn are kept. The loop bound comes from ts but the
                    ' test reads FechaHora, so both arrays must have the same length.
                    If FechaHora(cont) >= FechaIn Then    'ya lo tenemos, es el cont-1
                        Exit For
                    End If

                    Index = cont

                Next

                'Si Index es -1 quiere decir que todos son desde esa fecha en adelante
                If Index >= 0 Then

                    ' Example: dates 10:00, 10:10, 10:20, 10:30 with FechaIn 10:15 leave Index at
                    ' 1; it becomes 2, the first kept sample, and NumMover is 4 - 2 = 2.
                    Index += 1

                    Dim NumMover As Integer = ts.Length - Index

                    ' Array.Copy treats an overlapping source and destination in the same array as
                    ' if the source were read first, so shifting the tail to the front does not
                    ' overwrite values still to be moved.
                    Array.Copy(ts, Index, ts, 0, NumMover)
                    Array.Copy(FechaHora, Index, FechaHora, 0, NumMover)
                    Array.Copy(NumOlas, Index, NumOlas, 0, NumMover)
                    Array.Copy(AlturaSignificante, Index, AlturaSignificante, 0, NumMover)
                    Array.Copy(AlturaSignificante10, Index, AlturaSignificante10, 0, NumMover)
                    Array.Copy(AlturaMedia, Index, AlturaMedia, 0, NumMover)
                    Array.Copy(AlturaMaxima, Index, AlturaMaxima, 0, NumMover)
                    Array.Copy(PeriodoPico, Index, PeriodoPico, 0, NumMover)
                    Array.Copy(Periodo3, Index, Periodo3, 0, NumMover)
                    Array.Copy(Periodo10, Index, Periodo10, 0, NumMover)
                    Array.Copy(PeriodoMed, Index, PeriodoMed, 0, NumMover)
                    Array.Copy(PeriodoMax, Index, PeriodoMax, 0, NumMover)
                    Array.Copy(DireccionMedia, Index, DireccionMedia, 0, NumMover)
                    Array.Copy(DispersionMedia, Index, DispersionMedia, 0, NumMover)


                    'Redimensionamos
                    NumMover -= 1

                    ' NumMover has just been turned from a count into an upper bound; in the
                    ' example it is 1, leaving the two samples 10:20 and 10:30 at positions 0 and
                    ' 1.
                    ReDim Preserve ts(NumMover)
                    ReDim Preserve FechaHora(NumMover)
                    ReDim Preserve NumOlas(NumMover)
                    ReDim Preserve AlturaSignificante(NumMover)
                    ReDim Preserve AlturaSignificante10(NumMover)
                    ReDim Preserve AlturaMedia(NumMover)
                    ReDim Preserve AlturaMaxima(NumMover)
                    ReDim Preserve PeriodoPico(NumMover)
                    ReDim Preserve Periodo3(NumMover)
                    ReDim Preserve Periodo10(NumMover)
                    ReDim Preserve PeriodoMed(NumMover)
                    ReDim Preserve PeriodoMax(NumMover)
                    ReDim Preserve DireccionMedia(NumMover)
                    ReDim Preserve DispersionMedia(NumMover)


                End If

            Catch exc As Exception
                ' After the message the method simply returns; arrays already shifted or resized
                ' before the failure keep that state.
                MsgBoxOni(exc.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            End Try

        End Sub

        ''' <summary>
        ''' Removes samples dated after FechaIn and keeps those equal to it; like EliminarAnteriores
        ''' it assumes FechaHora is ascending and as long as ts.
        ''' </summary>
        Public Sub EliminarPosteriores(FechaIn As DateTime)

            Dim Index As Integer

            Try

                If IsNothing(FechaHora) Then
                    Exit Sub
                End If

                If FechaHora.Length = 0 Then
                    Exit Sub
                End If

                ' If even the first sample is later than FechaIn, no sample can survive, so the
                ' layer is cleared.
                If FechaHora(0) > FechaIn Then
                    Inicializar()
                    Exit Sub
                End If

                'Buscamos el primer elemento que sea superior
                'a la fecha y devolvemos el anterior
                Index = ts.Length
                ' Walks backwards, leaving Index at the start of the trailing run of samples later
                ' than FechaIn, or at ts.Length when the last sample is not later.
                For cont As Integer = ts.Length - 1 To 0 Step -1
                    'cuando encontremos el primer elemento inferior a la fecha salimos
                    If FechaHora(cont) <= FechaIn Then
                        Exit For
                    End If
                    Index = cont
                Next

                ' Index becomes the upper bound of the kept samples. Example: dates 10:00 to 10:30
                ' with FechaIn 10:15 stop the loop at position 1 with Index 2, so Index becomes 1
                ' and Redimensionar(1) keeps 10:00 and 10:10. Since FechaHora(0) is not later than
                ' FechaIn, Index never drops below 0 here.
                Index -= 1
                ' When no sample is later than FechaIn, Index equals ts.Length - 1 and the arrays
                ' are left untouched.
                If Index < ts.Length - 1 Then
                    Redimensionar(Index)
                End If

            Catch exc As Exception
                MsgBoxOni(exc.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            End Try

        End Sub
        '-----------------------------------------------------------------------------------------
        'Todos los arays año,coddato,coderror tienen campos ValorLeido que no corrige los valores
        'decimales. Esta función corrige los valores decimales de los campos valor del registro
        Public Sub RevisarDatos(ByRef dtRow As DataRow)

            ' Works on the row in place, one column at a time: DBNull becomes CTE_NULL, any other
            ' value is converted to String, passed through CorreccionDecimal and written back to
            ' the same column.
            Try

                'num olas
                If IsDBNull(dtRow("numolasOLAS")) Then
                    dtRow("numolasOLAS") = CTE_NULL
                Else
                    ' A value that CStr or CorreccionDecimal cannot handle jumps to the handler,
                    ' so the columns after it keep their unprocessed values.
                    dtRow("numolasOLAS") = CorreccionDecimal(CStr(dtRow("numolasOLAS")))
                End If

                'altura significante
                If IsDBNull(dtRow("alturasignificanteOLAS")) Then
                    dtRow("alturasignificanteOLAS") = CTE_NULL
                Else
                    dtRow("alturasignificanteOLAS") = CorreccionDecimal(CStr(dtRow("alturasignificanteOLAS")))
                End If
                If IsDBNull(dtRow("alturasignificante10OLAS")) Then
                    dtRow("alturasignificante10OLAS") = CTE_NULL
                Else
                    dtRow("alturasignificante10OLAS") = CorreccionDecimal(CStr(dtRow("alturasignificante10OLAS")))
                End If
                If IsDBNull(dtRow("alturapromedioOLAS")) Then
                    dtRow("alturapromedioOLAS") = CTE_NULL
                Else
                    dtRow("alturapromedioOLAS") = CorreccionDecimal(CStr(dtRow("alturapromedioOLAS")))
                End If
                If IsDBNull(dtRow("alturamaximaOLAS")) Then
                    dtRow("alturamaximaOLAS") = CTE_NULL
                Else
                    dtRow("alturamaximaOLAS") = CorreccionDecimal(CStr(dtRow("alturamaximaOLAS")))
                End If
                If IsDBNull(dtRow("periodopicoOLAS")) Then
                    dtRow("periodopicoOLAS") = CTE_NULL
                Else
                    dtRow("periodopicoOLAS") = CorreccionDecimal(CStr(dtRow("periodopicoOLAS")))
                End If
                If IsDBNull(dtRow("periodo3OLAS")) Then
                    dtRow("periodo3OLAS") = CTE_NULL
                Else
                    dtRow("periodo3OLAS") = CorreccionDecimal(CStr(dtRow("periodo3OLAS")))
                End If
                If IsDBNull(dtRow("periodo10OLAS")) Then
                    dtRow("periodo10OLAS") = CTE_NULL
                Else
                    dtRow("periodo10OLAS") = CorreccionDecimal(CStr(dtRow("periodo10OLAS")))
                End If
                If IsDBNull(dtRow("periodopromedioOLAS")) Then
                    dtRow("periodopromedioOLAS") = CTE_NULL
                Else
                    dtRow("periodopromedioOLAS") = CorreccionDecimal(CStr(dtRow("periodopromedioOLAS")))
                End If
                If IsDBNull(dtRow("periodomaximoOLAS")) Then
                    dtRow("periodomaximoOLAS") = CTE_NULL
                Else
                    dtRow("periodomaximoOLAS") = CorreccionDecimal(CStr(dtRow("periodomaximoOLAS")))
                End If
                If IsDBNull(dtRow("direccionmediaOLAS")) Then
                    dtRow("direccionmediaOLAS") = CTE_NULL
                Else
                    dtRow("direccionmediaOLAS") = CorreccionDecimal(CStr(dtRow("direccionmediaOLAS")))
                End If
                If IsDBNull(dtRow("dispersionmediaOLAS")) Then
                    dtRow("dispersionmediaOLAS") = CTE_NULL
                Else
                    dtRow("dispersionmediaOLAS") = CorreccionDecimal(CStr(dtRow("dispersionmediaOLAS")))
                End If

            Catch exc As Exception
                ' The row is left partly processed when this is reached.
                MsgBoxOni(exc.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            End Try

        End Sub

    End Structure

    Partial Public Structure NuevaCapa_METEO
        ''' <summary>
        ''' One entry per sample in every array below; index i of ts, FechaHora and each measurement
        ''' array must refer to the same sample, so all arrays change length together.
        ''' </summary>
        Public ts() As TimeSpan
        Public FechaHora() As DateTime
        Public VelocidadVientoMedia() As Double
        Public RafagaViento() As Double
        Public DireccionViento() As Double
        Public DireccionRafagaViento() As Double
        Public TemperaturaAire() As Double
        Public HumedadRelativa() As Double
        Public PuntoRocio() As Double
        Public PresionAire() As Double
        Public TendenciaPresionAire() As Double
        Public EstadoMar() As Double

        ''' <summary>
        ''' Same reset as the wave layer: all arrays set to Nothing, which the trimming methods
        ''' treat as an empty layer.
        ''' </summary>
        Public Sub Inicializar()
            Try
                ts = Nothing
                FechaHora = Nothing
                VelocidadVientoMedia = Nothing
                RafagaViento = Nothing
                DireccionViento = Nothing
                DireccionRafagaViento = Nothing
                TemperaturaAire = Nothing
                HumedadRelativa = Nothing
                PuntoRocio = Nothing
                PresionAire = Nothing
                TendenciaPresionAire = Nothing
                EstadoMar = Nothing

            Catch exc As Exception
                MsgBoxOni(exc.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "Inicializando sensor: METEO")
            End Try
        End Sub
        '------------------------------------------------------------------------------
        'Redimensiona todas las variables
        Public Sub Redimensionar(Index As Integer)

            Try
                ' Index is the new upper bound, giving Index + 1 elements; existing values are
                ' kept and new slots get default values.
                ReDim Preserve ts(Index)
                ReDim Preserve FechaHora(Index)
                ReDim Preserve VelocidadVientoMedia(Index)
                ReDim Preserve RafagaViento(Index)
                ReDim Preserve DireccionViento(Index)
                ReDim Preserve DireccionRafagaViento(Index)
                ReDim Preserve TemperaturaAire(Index)
                ReDim Preserve HumedadRelativa(Index)
                ReDim Preserve PuntoRocio(Index)
                ReDim Preserve PresionAire(Index)
                ReDim Preserve TendenciaPresionAire(Index)
                ReDim Preserve EstadoMar(Index)

            Catch exc As Exception
                MsgBoxOni(exc.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            End Try

        End Sub

        '----------------------------------------------------------------------------------
        'elimina todos los elementos anteriores a la fecha
        Public Sub EliminarAnteriores(FechaIn As DateTime)

            ' Ends as the last position whose date is before FechaIn, or -1 if none is.
            Dim Index As Integer = -1

            Try

                If IsNothing(FechaHora) Then
                    Exit Sub
                End If

                If FechaHora.Length = 0 Then
                    Exit Sub
                End If

                ' Every sample is older than FechaIn when the newest one is, given ascending
                ' dates, so everything is discarded.
                If FechaHora(FechaHora.Length - 1) < FechaIn Then
                    Inicializar()
                    Exit Sub
                End If

                'Buscamos el primer elemento que sea mayor o igual
                'a la fecha y el anterior
                For cont As Integer = 0 To ts.Length - 1
                    ' Samples equal to FechaIn count as kept; FechaHora is read with bounds from
                    ' ts, so the two must match in length.
                    If FechaHora(cont) >= FechaIn Then    'ya lo tenemos, es el cont-1
                        Exit For
                    End If

                    Index = cont

                Next

                'Si Index es -1 quiere decir que todos son desde esa fecha en adelante
                If Index >= 0 Then

                    ' Index now points at the first kept sample and NumMover counts the samples
                    ' from there to the end; for five samples with two older ones, Index is 2 and
                    ' NumMover is 3.
                    Index += 1

                    Dim NumMover As Integer = ts.Length - Index

                    ' Overlapping copies inside one array are well defined in Array.Copy, so each
                    ' tail moves to the front intact.
                    Array.Copy(ts, Index, ts, 0, NumMover)
                    Array.Copy(FechaHora, Index, FechaHora, 0, NumMover)
                    Array.Copy(VelocidadVientoMedia, Index, VelocidadVientoMedia, 0, NumMover)
                    Array.Copy(RafagaViento, Index, RafagaViento, 0, NumMover)
                    Array.Copy(DireccionViento, Index, DireccionViento, 0, NumMover)
                    Array.Copy(DireccionRafagaViento, Index, DireccionRafagaViento, 0, NumMover)
                    Array.Copy(TemperaturaAire, Index, TemperaturaAire, 0, NumMover)
                    Array.Copy(HumedadRelativa, Index, HumedadRelativa, 0, NumMover)
                    Array.Copy(PuntoRocio, Index, PuntoRocio, 0, NumMover)
                    Array.Copy(PresionAire, Index, PresionAire, 0, NumMover)
                    Array.Copy(TendenciaPresionAire, Index, TendenciaPresionAire, 0, NumMover)
                    Array.Copy(EstadoMar, Index, EstadoMar, 0, NumMover)


                    'Redimensionamos
                    NumMover -= 1

                    ' NumMover was reduced to an upper bound, so with three kept samples the
                    ' arrays are cut to bound 2, dropping the stale copies left at the end.
                    ReDim Preserve ts(NumMover)
                    ReDim Preserve FechaHora(NumMover)
                    ReDim Preserve VelocidadVientoMedia(NumMover)
                    ReDim Preserve RafagaViento(NumMover)
                    ReDim Preserve DireccionViento(NumMover)
                    ReDim Preserve DireccionRafagaViento(NumMover)
                    ReDim Preserve TemperaturaAire(NumMover)
                    ReDim Preserve HumedadRelativa(NumMover)
                    ReDim Preserve PuntoRocio(NumMover)
                    ReDim Preserve PresionAire(NumMover)
                    ReDim Preserve TendenciaPresionAire(NumMover)
                    ReDim Preserve EstadoMar(NumMover)

                End If

            Catch exc As Exception
                MsgBoxOni(exc.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            End Try

        End Sub

        Public Sub EliminarPosteriores(FechaIn As DateTime)

            Dim Index As Integer

            Try

                If IsNothing(FechaHora) Then
                    Exit Sub
                End If

                If FechaHora.Length = 0 Then
                    Exit Sub
                End If

                ' The earliest sample is already after FechaIn, so all samples would be removed
                ' and the layer is reset instead.
                If FechaHora(0) > FechaIn Then
                    Inicializar()
                    Exit Sub
                End If

                'Buscamos el primer elemento que sea superior
                'a la fecha y devolvemos el anterior
                Index = ts.Length
                ' Scans from the end while samples are later than FechaIn; Index stays ts.Length
                ' if the last sample is not later.
                For cont As Integer = ts.Length - 1 To 0 Step -1
                    'cuando encontremos el primer elemento inferior a la fecha salimos
                    If FechaHora(cont) <= FechaIn Then
                        Exit For
                    End If
                    Index = cont
                Next

                ' Converts the first discarded position into the upper bound of the kept part, for
                ' example 3 becomes 2 and keeps three samples.
                Index -= 1
                ' Skips the resize when nothing is later than FechaIn, leaving the arrays as they
                ' are.
                If Index < ts.Length - 1 Then
                    Redimensionar(Index)
                End If

            Catch exc As Exception
                ' Any failure is reported and swallowed; arrays resized before it keep their new
                ' length.
                MsgBoxOni(exc.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            End Try

        End Sub

    End Structure

End Module
