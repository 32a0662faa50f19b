''' <summary>
''' Measurement rows of each sensor table; ModEstructura reads the column names from these members with NameOf.
''' </summary>
Public Class ADCP_datos
    ''' <summary>
    ''' Each field is a public Double with no property or check, so a value never assigned reads as
    ''' 0 and looks the same as a measured 0.
    ''' </summary>
    Public velocidadADCP As Double
    Public direccionADCP As Double
    Public velocidadzADCP As Double
    Public amplitudADCP As Double
    Public correlacionADCP As Double
    Public amplitudBeam1ADCP As Double
    Public amplitudBeam2ADCP As Double
    Public amplitudBeam3ADCP As Double
    Public correlacionBeam1ADCP As Double
    Public correlacionBeam2ADCP As Double
    Public correlacionBeam3ADCP As Double
End Class

''' <summary>
''' Column names come from the member names through NameOf, so renaming any field in these classes
''' changes the column name that is looked up.
''' </summary>
Public Class CTD_datos
    Public temperaturaCTD As Double
    Public conductividadCTD As Double
    Public presionCTD As Double
    Public oxigenoCTD As Double
    Public salinidadCTD As Double
    Public velocidadCTD As Double
End Class

Public Class OLAS_datos
    Public numolasOLAS As Double
    Public alturasignificanteOLAS As Double
    Public alturasignificante10OLAS As Double
    Public alturapromedioOLAS As Double
    Public alturamaximaOLAS As Double
    Public periodopicoOLAS As Double
    Public periodo3OLAS As Double
    Public periodo10OLAS As Double
    Public periodopromedioOLAS As Double
    Public periodomaximoOLAS As Double
    Public direccionmediaOLAS As Double
    Public dispersionmediaOLAS As Double
End Class

''' <summary>
''' These classes hold only fields and declare no constructor, so a new instance starts with every
''' value at 0.
''' </summary>
Public Class METEO_datos
    Public VelVientoMediaMETEO As Double
    Public DireccionVientoMETEO As Double
    Public TemperaturaAireMETEO As Double
    Public HumedadRelativaMETEO As Double
    Public PresionAireMETEO As Double
    Public PuntoRocioMETEO As Double
    Public RafagaVientoMETEO As Double
    Public DireccionRafagaVientoMETEO As Double
End Class
