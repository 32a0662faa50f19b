<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSetup
    Inherits DevComponents.DotNetBar.Metro.MetroForm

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetup))
        Me.Highlighter1 = New DevComponents.DotNetBar.Validator.Highlighter()
        Me.cmbTiposBaseDatos = New System.Windows.Forms.ComboBox()
        Me.txtPass = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txtUsuario = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txtBD = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txtServidor = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnAceptar = New DevComponents.DotNetBar.ButtonX()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.btnCheckBaseDatos = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX35 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.btnConexionOK = New DevComponents.DotNetBar.ButtonX()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Highlighter1
        '
        Me.Highlighter1.ContainerControl = Me
        '
        'cmbTiposBaseDatos
        '
        Me.cmbTiposBaseDatos.BackColor = System.Drawing.Color.White
        Me.cmbTiposBaseDatos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTiposBaseDatos.Enabled = False
        Me.cmbTiposBaseDatos.ForeColor = System.Drawing.Color.Black
        Me.cmbTiposBaseDatos.FormattingEnabled = True
        Me.Highlighter1.SetHighlightOnFocus(Me.cmbTiposBaseDatos, True)
        Me.cmbTiposBaseDatos.Items.AddRange(New Object() {"MySQL", "SQL Server", "PostgreSQL"})
        Me.cmbTiposBaseDatos.Location = New System.Drawing.Point(365, 88)
        Me.cmbTiposBaseDatos.Name = "cmbTiposBaseDatos"
        Me.cmbTiposBaseDatos.Size = New System.Drawing.Size(260, 21)
        Me.cmbTiposBaseDatos.TabIndex = 2
        '
        'txtPass
        '
        Me.txtPass.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txtPass.Border.Class = "TextBoxBorder"
        Me.txtPass.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txtPass.DisabledBackColor = System.Drawing.Color.White
        Me.txtPass.Enabled = False
        Me.txtPass.FocusHighlightColor = System.Drawing.Color.Empty
        Me.txtPass.FocusHighlightEnabled = True
        Me.txtPass.Font = New System.Drawing.Font("Century Gothic", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPass.ForeColor = System.Drawing.Color.Black
        Me.Highlighter1.SetHighlightOnFocus(Me.txtPass, True)
        Me.txtPass.Location = New System.Drawing.Point(285, 210)
        Me.txtPass.Name = "txtPass"
        Me.txtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPass.PreventEnterBeep = True
        Me.txtPass.Size = New System.Drawing.Size(27, 24)
        Me.txtPass.TabIndex = 5
        Me.txtPass.Visible = False
        '
        'txtUsuario
        '
        Me.txtUsuario.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txtUsuario.Border.Class = "TextBoxBorder"
        Me.txtUsuario.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txtUsuario.DisabledBackColor = System.Drawing.Color.White
        Me.txtUsuario.Enabled = False
        Me.txtUsuario.FocusHighlightColor = System.Drawing.Color.Empty
        Me.txtUsuario.FocusHighlightEnabled = True
        Me.txtUsuario.Font = New System.Drawing.Font("Century Gothic", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUsuario.ForeColor = System.Drawing.Color.Black
        Me.Highlighter1.SetHighlightOnFocus(Me.txtUsuario, True)
        Me.txtUsuario.Location = New System.Drawing.Point(254, 210)
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.PreventEnterBeep = True
        Me.txtUsuario.Size = New System.Drawing.Size(25, 24)
        Me.txtUsuario.TabIndex = 4
        Me.txtUsuario.Visible = False
        '
        'txtBD
        '
        Me.txtBD.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txtBD.Border.Class = "TextBoxBorder"
        Me.txtBD.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txtBD.DisabledBackColor = System.Drawing.Color.White
        Me.txtBD.FocusHighlightColor = System.Drawing.Color.Empty
        Me.txtBD.FocusHighlightEnabled = True
        Me.txtBD.Font = New System.Drawing.Font("Century Gothic", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBD.ForeColor = System.Drawing.Color.Black
        Me.Highlighter1.SetHighlightOnFocus(Me.txtBD, True)
        Me.txtBD.Location = New System.Drawing.Point(365, 118)
        Me.txtBD.Name = "txtBD"
        Me.txtBD.PreventEnterBeep = True
        Me.txtBD.Size = New System.Drawing.Size(259, 24)
        Me.txtBD.TabIndex = 3
        '
        'txtServidor
        '
        Me.txtServidor.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txtServidor.Border.Class = "TextBoxBorder"
        Me.txtServidor.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txtServidor.DisabledBackColor = System.Drawing.Color.White
        Me.txtServidor.FocusHighlightColor = System.Drawing.Color.Empty
        Me.txtServidor.FocusHighlightEnabled = True
        Me.txtServidor.Font = New System.Drawing.Font("Century Gothic", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServidor.ForeColor = System.Drawing.Color.Black
        Me.Highlighter1.SetHighlightOnFocus(Me.txtServidor, True)
        Me.txtServidor.Location = New System.Drawing.Point(365, 57)
        Me.txtServidor.Name = "txtServidor"
        Me.txtServidor.PreventEnterBeep = True
        Me.txtServidor.Size = New System.Drawing.Size(259, 24)
        Me.txtServidor.TabIndex = 1
        '
        'btnAceptar
        '
        Me.btnAceptar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
        Me.btnAceptar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAceptar.Location = New System.Drawing.Point(499, 197)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(125, 37)
        Me.btnAceptar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnAceptar.TabIndex = 57
        Me.btnAceptar.Text = "Aceptar"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.BackgroundImage = CType(resources.GetObject("PictureBox2.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox2.ForeColor = System.Drawing.Color.Black
        Me.PictureBox2.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(164, 156)
        Me.PictureBox2.TabIndex = 56
        Me.PictureBox2.TabStop = False
        '
        'btnCheckBaseDatos
        '
        Me.btnCheckBaseDatos.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnCheckBaseDatos.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
        Me.btnCheckBaseDatos.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCheckBaseDatos.Location = New System.Drawing.Point(12, 180)
        Me.btnCheckBaseDatos.Name = "btnCheckBaseDatos"
        Me.btnCheckBaseDatos.Size = New System.Drawing.Size(164, 54)
        Me.btnCheckBaseDatos.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnCheckBaseDatos.TabIndex = 54
        Me.btnCheckBaseDatos.Text = "Comprobar base de datos"
        '
        'LabelX35
        '
        Me.LabelX35.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX35.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX35.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX35.ForeColor = System.Drawing.Color.Black
        Me.LabelX35.Location = New System.Drawing.Point(222, 90)
        Me.LabelX35.Name = "LabelX35"
        Me.LabelX35.Size = New System.Drawing.Size(127, 23)
        Me.LabelX35.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX35.TabIndex = 44
        Me.LabelX35.Tag = ""
        Me.LabelX35.Text = "Proveedor:"
        Me.LabelX35.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX8
        '
        Me.LabelX8.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX8.ForeColor = System.Drawing.Color.Black
        Me.LabelX8.Location = New System.Drawing.Point(222, 59)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(127, 23)
        Me.LabelX8.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX8.TabIndex = 45
        Me.LabelX8.Tag = ""
        Me.LabelX8.Text = "Servidor:"
        Me.LabelX8.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX7
        '
        Me.LabelX7.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX7.ForeColor = System.Drawing.Color.Black
        Me.LabelX7.Location = New System.Drawing.Point(193, 121)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(156, 23)
        Me.LabelX7.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX7.TabIndex = 48
        Me.LabelX7.Tag = ""
        Me.LabelX7.Text = "Base de datos:"
        Me.LabelX7.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'btnConexionOK
        '
        Me.btnConexionOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnConexionOK.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
        Me.btnConexionOK.Enabled = False
        Me.btnConexionOK.EnableMarkup = False
        Me.btnConexionOK.Location = New System.Drawing.Point(182, 180)
        Me.btnConexionOK.Name = "btnConexionOK"
        Me.btnConexionOK.Size = New System.Drawing.Size(39, 54)
        Me.btnConexionOK.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnConexionOK.Symbol = Global.Microsoft.VisualBasic.ChrW(&HF00C)
        Me.btnConexionOK.SymbolColor = System.Drawing.Color.Green
        Me.btnConexionOK.TabIndex = 55
        Me.btnConexionOK.Visible = False
        '
        'frmSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 246)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.cmbTiposBaseDatos)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.btnCheckBaseDatos)
        Me.Controls.Add(Me.LabelX35)
        Me.Controls.Add(Me.LabelX8)
        Me.Controls.Add(Me.txtPass)
        Me.Controls.Add(Me.LabelX7)
        Me.Controls.Add(Me.txtUsuario)
        Me.Controls.Add(Me.btnConexionOK)
        Me.Controls.Add(Me.txtBD)
        Me.Controls.Add(Me.txtServidor)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetup"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración de conexión"
        Me.TopMost = True
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Highlighter1 As DevComponents.DotNetBar.Validator.Highlighter
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnAceptar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents cmbTiposBaseDatos As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnCheckBaseDatos As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX35 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtPass As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtUsuario As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnConexionOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents txtBD As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtServidor As DevComponents.DotNetBar.Controls.TextBoxX
End Class
