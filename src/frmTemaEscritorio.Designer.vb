<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTemaEscritorio
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTemaEscritorio))
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.cmbEstilo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.cmbColor = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem3 = New DevComponents.Editors.ComboItem()
        Me.ComboItem4 = New DevComponents.Editors.ComboItem()
        Me.ComboItem5 = New DevComponents.Editors.ComboItem()
        Me.ComboItem6 = New DevComponents.Editors.ComboItem()
        Me.btnAceptar = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        '
        'LabelX1
        '
        Me.LabelX1.BackColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(103, Byte), Integer))
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.ForeColor = System.Drawing.Color.Black
        Me.LabelX1.Location = New System.Drawing.Point(40, 33)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(98, 23)
        Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.LabelX1.TabIndex = 10
        Me.LabelX1.Text = "Estilo:"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'cmbEstilo
        '
        Me.cmbEstilo.DisplayMember = "Text"
        Me.cmbEstilo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbEstilo.ForeColor = System.Drawing.Color.Black
        Me.cmbEstilo.FormattingEnabled = True
        Me.cmbEstilo.ItemHeight = 16
        Me.cmbEstilo.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem2})
        Me.cmbEstilo.Location = New System.Drawing.Point(154, 34)
        Me.cmbEstilo.Name = "cmbEstilo"
        Me.cmbEstilo.Size = New System.Drawing.Size(250, 22)
        Me.cmbEstilo.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.cmbEstilo.TabIndex = 9
        '
        'ComboItem1
        '
        Me.ComboItem1.Text = "Tradicional"
        '
        'ComboItem2
        '
        Me.ComboItem2.Text = "Moderno"
        '
        'LabelX2
        '
        Me.LabelX2.BackColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(103, Byte), Integer))
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.ForeColor = System.Drawing.Color.Black
        Me.LabelX2.Location = New System.Drawing.Point(40, 73)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(98, 23)
        Me.LabelX2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.LabelX2.TabIndex = 12
        Me.LabelX2.Text = "Gama de colores:"
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'cmbColor
        '
        Me.cmbColor.DisplayMember = "Text"
        Me.cmbColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbColor.ForeColor = System.Drawing.Color.Black
        Me.cmbColor.FormattingEnabled = True
        Me.cmbColor.ItemHeight = 16
        Me.cmbColor.Items.AddRange(New Object() {Me.ComboItem3, Me.ComboItem4, Me.ComboItem5, Me.ComboItem6})
        Me.cmbColor.Location = New System.Drawing.Point(154, 74)
        Me.cmbColor.Name = "cmbColor"
        Me.cmbColor.Size = New System.Drawing.Size(250, 22)
        Me.cmbColor.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.cmbColor.TabIndex = 11
        '
        'ComboItem3
        '
        Me.ComboItem3.Text = "1"
        '
        'ComboItem4
        '
        Me.ComboItem4.Text = "2"
        '
        'ComboItem5
        '
        Me.ComboItem5.Text = "3"
        '
        'ComboItem6
        '
        Me.ComboItem6.Text = "4"
        '
        'btnAceptar
        '
        Me.btnAceptar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnAceptar.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2010BlueWithBackground
        Me.btnAceptar.Location = New System.Drawing.Point(354, 128)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(2)
        Me.btnAceptar.Size = New System.Drawing.Size(100, 30)
        Me.btnAceptar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btnAceptar.TabIndex = 13
        Me.btnAceptar.Text = "Aceptar"
        '
        'frmTemaEscritorio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(466, 173)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.cmbColor)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.cmbEstilo)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(482, 212)
        Me.MinimizeBox = False
        Me.Name = "frmTemaEscritorio"
        Me.ShowIcon = False
        Me.Text = "Estilo de escritorio"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cmbEstilo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cmbColor As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents btnAceptar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem6 As DevComponents.Editors.ComboItem
End Class
