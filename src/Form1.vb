' Holds the form's shared state as fields: a progress value, a background thread with its running
' flag, four tree element styles, current and previous date ranges, database connection and login
' flags, and per-chart update flags. The constructor only runs InitializeComponent.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Metro
Imports DevComponents.DotNetBar.Controls
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports DevComponents.DotNetBar.SuperGrid
Imports System.Threading
Imports System.Windows.Forms.DataVisualization.Charting
Imports Microsoft.VisualBasic

Partial Public Class Form1


    Public mvarProgressBarValue As Integer = 0
    Private mvarControlBucle_ActualizarTreeview As Integer = -1

    Private mvarHiloActualizarEnEjecucion As Boolean = False
    Private HiloActualizar As Thread

    Private _Style_advTree_Titulo As New DevComponents.DotNetBar.ElementStyle
    Private _Style_advTree_Normal As New DevComponents.DotNetBar.ElementStyle
    Private _Style_advTree_CapaVirtual As New DevComponents.DotNetBar.ElementStyle
    Private _Style_advTree_Parametros As New DevComponents.DotNetBar.ElementStyle

    Public mvarMySettingsConfigTreeView As String = ""
    Public mvarEstablecerClavesPorCodigo As Boolean = False

    ''' <summary>
    ''' Field initializers run before InitializeComponent, so Height here is the form's default
    ''' size; Min caps Y at 0, e.g. a height of 300 gives Min(0, 270) = 0, and only heights below 30
    ''' give a negative Y.
    ''' </summary>
    Private mvarPosicionMinimizadaForm As New Drawing.Point(0, System.Math.Min(0, Me.Height - 30))

    ''' <summary>
    ''' Until assigned, both pairs hold DateTime.MinValue.
    ''' </summary>
    Private mvarFechaIniAnterior, mvarFechaFinAnterior As DateTime
    Private mvarFechaIni, mvarFechaFin As DateTime
    Public mvarConexionBBDDPorPrimeraVez As Boolean = True
    Public mvarConexionEstablecidaConBBDD_DesdeFrmPrincipal_OK As Boolean = False 'Cuando el form principal hace conexion a las bbdd
    Public mvarLoginCorrecto_DesdeFrmPrincipal_OK As Boolean = False

    Private mvarAlgoActualizadoEn_GrafComparativas As Boolean = False
    Private mvarAlgoActualizadoEn_GrafInstantaneas As Boolean = False
    Private mvarAlgoActualizadoEn_Graficas As Boolean = False

    'Revisado  08-04-2020 18:30

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
