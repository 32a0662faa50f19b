' Stand-in for GMap.NET (not to be had here): core types, map providers and the Web-Mercator projection.
' No tiles are fetched; nothing goes to the network.

Namespace GMap.NET

    ''' <summary>A geographic point in degrees.</summary>
    Public Structure PointLatLng
        Public Property Lat As Double
        Public Property Lng As Double

        Public Sub New(lat As Double, lng As Double)
            Me.Lat = lat
            Me.Lng = lng
        End Sub

        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "{{Lat={0}, Lng={1}}}", Lat, Lng)
        End Function
    End Structure

    Public Enum AccessMode
        ServerOnly
        ServerAndCache
        CacheOnly
    End Enum

    Public Enum MouseWheelZoomType
        MousePositionAndCenter
        MousePositionWithoutCenter
        ViewCenter
    End Enum

    ''' <summary>Global settings. Mode is only stored: there are no tiles to fetch or cache.</summary>
    Public NotInheritable Class GMaps
        Public Shared ReadOnly Property Instance As New GMaps()
        Public Property Mode As AccessMode = AccessMode.ServerAndCache

        Private Sub New()
        End Sub
    End Class

    ''' <summary>Spherical Web-Mercator with 256-pixel tiles.</summary>
    Public Class PureProjection
        Friend Const TileSize As Integer = 256
        Private Const EarthRadius As Double = 6378137.0
        Private Const MaxLat As Double = 85.05112878

        ''' <summary>Metres per pixel at the given zoom and latitude.</summary>
        Public Function GetGroundResolution(zoom As Integer, latitude As Double) As Double
            Return Math.Cos(latitude * Math.PI / 180) * 2 * Math.PI * EarthRadius / MapSize(zoom)
        End Function

        Friend Shared Function MapSize(zoom As Double) As Double
            Return TileSize * Math.Pow(2, zoom)
        End Function

        ' Global pixel coordinates of a point at the given zoom.
        Friend Sub ToPixel(p As PointLatLng, zoom As Double, ByRef x As Double, ByRef y As Double)
            Dim lat = Math.Max(-MaxLat, Math.Min(MaxLat, p.Lat))
            Dim s = Math.Sin(lat * Math.PI / 180)
            Dim size = MapSize(zoom)
            x = (p.Lng + 180) / 360 * size
            y = (0.5 - Math.Log((1 + s) / (1 - s)) / (4 * Math.PI)) * size
        End Sub

        Friend Function FromPixel(x As Double, y As Double, zoom As Double) As PointLatLng
            Dim size = MapSize(zoom)
            Dim lng = x / size * 360 - 180
            Dim lat = 90 - 360 * Math.Atan(Math.Exp(-(0.5 - y / size) * 2 * Math.PI)) / Math.PI
            Return New PointLatLng(Math.Max(-MaxLat, Math.Min(MaxLat, lat)), lng)
        End Function
    End Class

End Namespace

Namespace GMap.NET.Internals
    ''' <summary>Imported by the program but unused; present so the namespace exists.</summary>
    Public NotInheritable Class StandInNote
        Public Const Text As String = "GMap.NET stand-in: no tile cache."
    End Class
End Namespace

Namespace GMap.NET.MapProviders

    ''' <summary>A named map source. All use Web-Mercator; none can deliver tiles here.</summary>
    Public Class GMapProvider
        Public ReadOnly Property Name As String
        Public ReadOnly Property Projection As PureProjection

        Friend Sub New(name As String)
            Me.Name = name
            Me.Projection = New PureProjection()
        End Sub

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    Public NotInheritable Class GMapProviders
        Public Shared ReadOnly EmptyProvider As New GMapProvider("None")
        Public Shared ReadOnly ArcGIS_World_Topo_Map As New GMapProvider("ArcGIS World Topo Map")
        Public Shared ReadOnly ArcGIS_World_Terrain_Base_Map As New GMapProvider("ArcGIS World Terrain Base Map")
        Public Shared ReadOnly ArcGIS_World_Shaded_Relief_Map As New GMapProvider("ArcGIS World Shaded Relief Map")
        Public Shared ReadOnly GoogleMap As New GMapProvider("Google Map")
        Public Shared ReadOnly GoogleSatelliteMap As New GMapProvider("Google Satellite Map")
        Public Shared ReadOnly GoogleHybridMap As New GMapProvider("Google Hybrid Map")
        Public Shared ReadOnly GoogleTerrainMap As New GMapProvider("Google Terrain Map")
        Public Shared ReadOnly BingMap As New GMapProvider("Bing Map")
        Public Shared ReadOnly BingSatelliteMap As New GMapProvider("Bing Satellite Map")
        Public Shared ReadOnly BingHybridMap As New GMapProvider("Bing Hybrid Map")

        Private Sub New()
        End Sub
    End Class

End Namespace
