<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMetro2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMetro2))
        Me.btnUno = New DevComponents.DotNetBar.ButtonX()
        Me.btnDos = New DevComponents.DotNetBar.ButtonX()
        Me.lblCuerpo = New DevComponents.DotNetBar.LabelX()
        Me.lblicono = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'btnUno
        '
        Me.btnUno.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnUno.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUno.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btnUno.Location = New System.Drawing.Point(257, 77)
        Me.btnUno.Name = "btnUno"
        Me.btnUno.Size = New System.Drawing.Size(107, 30)
        Me.btnUno.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btnUno.TabIndex = 0
        Me.btnUno.Text = "Aceptar"
        '
        'btnDos
        '
        Me.btnDos.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnDos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDos.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btnDos.Location = New System.Drawing.Point(135, 77)
        Me.btnDos.Name = "btnDos"
        Me.btnDos.Size = New System.Drawing.Size(107, 30)
        Me.btnDos.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btnDos.TabIndex = 1
        Me.btnDos.Text = "Aceptar"
        Me.btnDos.Visible = False
        '
        'lblCuerpo
        '
        Me.lblCuerpo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCuerpo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblCuerpo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblCuerpo.ForeColor = System.Drawing.Color.Black
        Me.lblCuerpo.Location = New System.Drawing.Point(64, 16)
        Me.lblCuerpo.MinimumSize = New System.Drawing.Size(268, 45)
        Me.lblCuerpo.Name = "lblCuerpo"
        Me.lblCuerpo.Size = New System.Drawing.Size(300, 45)
        Me.lblCuerpo.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.lblCuerpo.TabIndex = 2
        Me.lblCuerpo.Text = "Cuerpo del mensaje"
        Me.lblCuerpo.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lblCuerpo.WordWrap = True
        '
        'lblicono
        '
        Me.lblicono.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblicono.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblicono.ForeColor = System.Drawing.Color.Black
        Me.lblicono.ImageTextSpacing = 5
        Me.lblicono.Location = New System.Drawing.Point(5, 7)
        Me.lblicono.Name = "lblicono"
        Me.lblicono.Size = New System.Drawing.Size(44, 54)
        Me.lblicono.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.lblicono.Symbol = ChrW(61530)
        Me.lblicono.SymbolColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblicono.SymbolSize = 30.0!
        Me.lblicono.TabIndex = 3
        Me.lblicono.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'frmMetro2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BottomLeftCornerSize = 3
        Me.BottomRightCornerSize = 3
        Me.ClientSize = New System.Drawing.Size(369, 112)
        Me.Controls.Add(Me.lblicono)
        Me.Controls.Add(Me.lblCuerpo)
        Me.Controls.Add(Me.btnDos)
        Me.Controls.Add(Me.btnUno)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(385, 151)
        Me.Name = "frmMetro2"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "MetroForm"
        Me.TopLeftCornerSize = 3
        Me.TopMost = True
        Me.TopRightCornerSize = 3
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnUno As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnDos As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lblCuerpo As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblicono As DevComponents.DotNetBar.LabelX
End Class
