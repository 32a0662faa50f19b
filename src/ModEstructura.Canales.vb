' Declares the channel index enumerations that place data into series for each kind of sensor
' (ADCP, weather, MMB03 position, CTD, waves), plus an enumeration of the sensors themselves. It
' also gives the weather layer structure a check that replaces database nulls in its row. Each
' enumeration numbers its members from zero in declaration order, so that order decides which
' index each value lands in.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient

Partial Module ModEstructura

    Partial Structure NuevaCapa_METEO
        ''' <summary>
        ''' Works on the caller's row in place: each of the ten weather columns that holds DBNull
        ''' becomes 0, so later reads get a number instead of a null. After this runs, a zero can no
        ''' longer be told apart from a missing reading.
        ''' </summary>
        Public Sub RevisarDatos(ByRef dtRow As DataRow)
            Try
                If IsDBNull(dtRow.Item("VelVientoMediaMETEO")) Then dtRow.Item("VelVientoMediaMETEO") = 0
                If IsDBNull(dtRow.Item("RafagaVientoMETEO")) Then dtRow.Item("RafagaVientoMETEO") = 0
                If IsDBNull(dtRow.Item("DireccionVientoMETEO")) Then dtRow.Item("DireccionVientoMETEO") = 0
                If IsDBNull(dtRow.Item("DireccionRafagaVientoMETEO")) Then dtRow.Item("DireccionRafagaVientoMETEO") = 0
                If IsDBNull(dtRow.Item("TemperaturaAireMETEO")) Then dtRow.Item("TemperaturaAireMETEO") = 0
                If IsDBNull(dtRow.Item("HumedadRelativaMETEO")) Then dtRow.Item("HumedadRelativaMETEO") = 0
                If IsDBNull(dtRow.Item("PuntoRocioMETEO")) Then dtRow.Item("PuntoRocioMETEO") = 0
                If IsDBNull(dtRow.Item("PresionAireMETEO")) Then dtRow.Item("PresionAireMETEO") = 0
                If IsDBNull(dtRow.Item("TendenciaPresionAireMETEO")) Then dtRow.Item("TendenciaPresionAireMETEO") = 0
                If IsDBNull(dtRow.Item("EstadoMarMETEO")) Then dtRow.Item("EstadoMarMETEO") = 0
            Catch ex As Exception
                ' An exception, such as one for a column absent from the table, stops the
                ' remaining checks, so the columns after it keep their nulls; the message is shown
                ' and not rethrown.
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical)
            End Try
        End Sub
    End Structure

    Public Enum CTE_CANALES_ADCP 'Canales para introducir datos en las series
        CANAL_DATETIME = 0
        CANAL_VELOCIDAD
        CANAL_DIRECCION
        CANAL_VELOCIDAD_Z
        CANAL_AMPLITUD
        CANAL_AMPL_BEAM1
        CANAL_AMPL_BEAM2
        CANAL_AMPL_BEAM3
        CANAL_CORRELACION
        CANAL_CORR_BEAM1
        CANAL_CORR_BEAM2
        CANAL_CORR_BEAM3
    End Enum

    ''' <summary>
    ''' The order here differs from the column order checked in RevisarDatos: gust and gust
    ''' direction follow air pressure, at 7 and 8.
    ''' </summary>
    Public Enum CTE_CANALES_METEO
        CANAL_DATETIME = 0
        CANAL_VELOCIDAD_VIENTO_MEDIA
        CANAL_DIRECCION_VIENTO
        CANAL_TEMPERATURA_AIRE
        CANAL_HUMEDAD_RELATIVA
        CANAL_PUNTO_ROCIO
        CANAL_PRESION_AIRE
        CANAL_RAFAGA_VIENTO
        CANAL_DIRECCION_RAFAGA_VIENTO
        CANAL_TENDENCIA_PRESION_AIRE
        CANAL_ESTADO_MAR
    End Enum

    ''' <summary>
    ''' There is no date channel here, so latitude takes index 0.
    ''' </summary>
    Public Enum CTE_CANALES_MMB03 'Canales para introducir datos en las series
        CANAL_LATITUD = 0
        CANAL_LONGITUD
    End Enum

    Public Enum CTE_CANALES_CTD 'Canales para introducir datos en las series
        CANAL_DATETIME = 0
        CANAL_TEMPERATURA
        CANAL_CONDUCTIVIDAD
        CANAL_CONDUCTIVIDAD_ESP
        CANAL_PRESION
        CANAL_OXIGENO
        CANAL_SALINIDAD
        CANAL_VELOCIDAD_SONIDO
    End Enum

    Public Enum CTE_CANALES_OLEAJE 'Canales para introducir datos en las series
        CANAL_DATETIME = 0
        CANAL_NUM_OLAS
        CANAL_ALTURA_SIGNIF
        CANAL_ALTURA_SIGNIF_10
        CANAL_ALTURA_MEDIA
        CANAL_ALTURA_MAXIMA
        CANAL_PERIODO_PICO
        CANAL_PERIODO_3
        CANAL_PERIODO_10
        CANAL_PERIODO_MED
        CANAL_PERIODO_MAX
        CANAL_DIR_MEDIA
        CANAL_DISPERSION_MEDIA
    End Enum

    ''' <summary>
    ''' No explicit values are given, so MMB03 is 0 and METEO is 4.
    ''' </summary>
    Public Enum CTE_SENSORES
        MMB03
        ADCP
        CTD
        OLAS
        METEO
    End Enum

End Module
