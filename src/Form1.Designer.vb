<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits DevComponents.DotNetBar.Metro.MetroAppForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Metro As DevComponents.DotNetBar.Metro.MetroShell
    Friend WithEvents btnListaFormsMDI As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MetroStatusBar1 As DevComponents.DotNetBar.Metro.MetroStatusBar
    Friend WithEvents lblReady As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btnMSM As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnAbrirFrmGraficoVacio As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnAddEstacion As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MicroChartItem1 As DevComponents.DotNetBar.MicroChartItem
    Friend WithEvents btnPosicion As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnImagenes As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents advEstaciones As DevComponents.AdvTree.AdvTree
    Friend WithEvents NodoInicial As DevComponents.AdvTree.Node
    Friend WithEvents ElementStyle4 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle3 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents btnConexionBBDD As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents pnlInferior As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btnCargarConf As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnGuardarConf As DevComponents.DotNetBar.ButtonX
    Friend WithEvents pnlLateral As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ExpandableSplitter1 As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents btnRecargarTodo As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnActualizarNuevo As DevComponents.DotNetBar.ButtonX
    Friend WithEvents StyleManager1 As DevComponents.DotNetBar.StyleManager
    Friend WithEvents btnConfEscritorio As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnUsuarios As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnUsuarioAdd As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnUsuarioChange As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnSuperGrid As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents ElementStyle2 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents Style_Titulo_advTree As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents btnFechaFin As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnFechaIni As DevComponents.DotNetBar.ButtonX
    Friend WithEvents dtiFechaFin As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents dtiFechaIni As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents chkAhora As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents lblFechaHora As DevComponents.DotNetBar.LabelItem
    Friend WithEvents tmrClock As System.Windows.Forms.Timer
    Friend WithEvents btnOrdenarCascada As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnOrdenarCuadros As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents label_de_separacion As DevComponents.DotNetBar.LabelItem
    Friend WithEvents swOnOff As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents lblTimerOn As DevComponents.DotNetBar.LabelItem
    Friend WithEvents tmrRecargar As Timer
    Friend WithEvents nudMuestreo As DevComponents.Editors.IntegerInput
    Friend WithEvents lblMuestreo As DevComponents.DotNetBar.LabelX
    Friend WithEvents chkMarcarOperaciones As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents btnCerrarTodo As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents lblInfo As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents pnlProgresoAbriendoEstaciones As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents lblUltimasHoras As DevComponents.DotNetBar.LabelX
    Friend WithEvents sldHoras As DevComponents.DotNetBar.Controls.Slider
    Friend WithEvents btnLimites As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents chkMostrarPtosGraficas As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkCTD_9graficas As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkADCP_9graficas As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblVersionSoftware As DevComponents.DotNetBar.LabelX
    Friend WithEvents btnExportarBBDD As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents pbarArriba As Label
    Friend WithEvents pbarAbajo As Label
    Friend WithEvents chkDireccionCartesiana As DevComponents.DotNetBar.Controls.CheckBoxX
End Class
