Imports DevComponents.Editors
Imports DevComponents.DotNetBar.Metro

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSuperGridResultados
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the components throws, so the
        ' form's own handle and resources are still released.
        Try
            ' When disposing is False the call comes from the finalizer, and other managed objects
            ' such as the component container must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pbarArriba As System.Windows.Forms.Label

#Region "Atributos"

    ' Fecha de la última medición disponible y fecha de inicio y fin
    ' seleccionadas por el usuario para ver las mediciones. Esta última
    ' también se usará para incluir mediciones entre esas fechas.
    Dim mvarFechaIni As DateTime
    Dim mvarFechaFin As DateTime

    'Variable que contendrá la configuración activa (Secuencia y visibilidad, ancho, color, tamaño de letra de cada columna)
    ' Configuración Básica siempre tendrá el número 1
    ''' <summary>
    ''' These start as DateTime.MinValue until assigned.
    ''' </summary>
    Dim mvarFechaIniAnterior As DateTime
    Dim mvarFechaFinAnterior As DateTime

    Private Const CTE_CONFIG_BASICA As String = "Configuración básica"

    Private _DataSet As DataSet
    Private _BaseColumnCount As Integer
    Private _HeaderCount As Integer
    Private _StartColIndex As Integer
    Private _EndColIndex As Integer
    ''' <summary>
    ''' This and the other reference fields below are Nothing until assigned, so readers must check
    ''' for Nothing first.
    ''' </summary>
    Private _HitColumn As DevComponents.DotNetBar.SuperGrid.GridColumn
    Private _HitGroupHeader As DevComponents.DotNetBar.SuperGrid.ColumnGroupHeader
    Private _SelectedGroupHeaders As List(Of DevComponents.DotNetBar.SuperGrid.ColumnGroupHeader)
    Private _ChartData1 As Point()
    Private _ChartData2 As Point()
    Private _DataBound As Boolean

#End Region

End Class
