Partial Class frmSuperGridResultados
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    Private WithEvents cbChNoAction As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents cbShNoAction As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents cbChReorder As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents cbChSelect As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents contextMenuBar1 As DevComponents.DotNetBar.ContextMenuBar
    Private WithEvents InSingleHeader As DevComponents.DotNetBar.ButtonItem
    Private WithEvents InSingleAddHeader As DevComponents.DotNetBar.ButtonItem
    Private WithEvents InSingleDeleteHeader As DevComponents.DotNetBar.ButtonItem
    Private WithEvents InSingleChangeText As DevComponents.DotNetBar.ButtonItem
    Private WithEvents InSingleHeaderVisibility As DevComponents.DotNetBar.ButtonItem
    Private WithEvents InHeaderVisibilityNotSet As DevComponents.DotNetBar.ButtonItem
    Private WithEvents InHeaderVisibilityTrue As DevComponents.DotNetBar.ButtonItem
    Private WithEvents InHeaderVisibilityFalse As DevComponents.DotNetBar.ButtonItem
    Private WithEvents cpHeaderDropDown As DevComponents.DotNetBar.ColorPickerDropDown
    Private WithEvents InMultipleHeader As DevComponents.DotNetBar.ButtonItem
    Private WithEvents InMultipleAddHeader As DevComponents.DotNetBar.ButtonItem
    Private WithEvents InMultipleDeleteHeader As DevComponents.DotNetBar.ButtonItem
    Private WithEvents InMultipleDeleteHeaders As DevComponents.DotNetBar.ButtonItem
    Private WithEvents InColumnHeader As DevComponents.DotNetBar.ButtonItem
    Private WithEvents InColumnVisible As DevComponents.DotNetBar.ButtonItem
    Private WithEvents cpColumnHeaderDropDown As DevComponents.DotNetBar.ColorPickerDropDown

    Friend WithEvents superGridControl1 As DevComponents.DotNetBar.SuperGrid.SuperGridControl
    Friend WithEvents imgLstSuperGrid As System.Windows.Forms.ImageList
    Friend WithEvents MetroShell1 As DevComponents.DotNetBar.Metro.MetroShell
    Friend WithEvents cmbAcción As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents itemSeleccionar As DevComponents.Editors.ComboItem
    Friend WithEvents itemOrdenar As DevComponents.Editors.ComboItem
    Friend WithEvents btnEstaciones As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnFechaFin As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents lblCrearEspacios As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btnFechaIni As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents dtiFin As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents dtiInicio As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents swOnOff As DevComponents.DotNetBar.SwitchButtonItem
    Friend WithEvents OcultarColumnas As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MostrarColumnas As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnImportarConfig As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnGuardarConfig As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnBorrarConfig As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents lblCalculando As DevComponents.DotNetBar.LabelItem
    Private WithEvents LabelItem3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btnExportarDatos As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents pbarAbajo As System.Windows.Forms.Label
End Class
