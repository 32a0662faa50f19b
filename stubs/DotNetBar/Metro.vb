' Stand-in for DevComponents DotNetBar (commercial, not to be had here): the Metro forms, the ribbon
' shell with its tab items and panels, the status bar, and the Metro colour tables.
Imports System.ComponentModel
Imports System.Globalization

Namespace DevComponents.DotNetBar

    ''' <summary>ToolStrip on which a host shows its items; the background is a plain colour.</summary>
    Friend Class ItemStrip
        Inherits ToolStrip

        Public Sub New()
            MyBase.New(New ToolStripItem() {})
            GripStyle = ToolStripGripStyle.Hidden
            Renderer = New FlatRenderer()
            Dock = DockStyle.Top
            ' Items that do not fit wrap to a new row instead of hiding in an overflow menu.
            LayoutStyle = ToolStripLayoutStyle.Flow
        End Sub

        ''' <summary>Puts the views of the items on the strip, Far-aligned items after the others.</summary>
        Public Sub Fill(list As IEnumerable(Of BaseItem), Optional first As ToolStripItem = Nothing)
            SuspendLayout()
            Items.Clear()
            If first IsNot Nothing Then Items.Add(first)
            Dim ordered = list.Where(Function(i) i.ItemAlignment <> eItemAlignment.Far).Concat(
                          list.Where(Function(i) i.ItemAlignment = eItemAlignment.Far)).ToList()
            For Each it In ordered
                If it.BeginGroup Then Items.Add(New ToolStripSeparator())
                Items.Add(it.MakeView(False))
            Next
            ResumeLayout()
        End Sub

        Private Class FlatRenderer
            Inherits ToolStripProfessionalRenderer

            Protected Overrides Sub OnRenderToolStripBackground(e As ToolStripRenderEventArgs)
                Using b As New SolidBrush(e.ToolStrip.BackColor)
                    e.Graphics.FillRectangle(b, e.AffectedBounds)
                End Using
            End Sub

            Protected Overrides Sub OnRenderToolStripBorder(e As ToolStripRenderEventArgs)
            End Sub
        End Class
    End Class

End Namespace

Namespace DevComponents.DotNetBar.Metro

    Public Enum eMetroTabStripDock
        Top
        BelowCaptions
    End Enum

    Public Class MetroAppForm
        Inherits Form

        Protected Overrides Sub OnLoad(e As EventArgs)
            StyleManager.ApplyCurrent(Me)
            MyBase.OnLoad(e)
        End Sub
    End Class

    Public Class MetroForm
        Inherits Form

        Private _titleText As String = ""

        ''' <summary>Title shown in the caption of the form's MetroShell (Text when empty).</summary>
        Public Property TitleText As String
            Get
                Return _titleText
            End Get
            Set(value As String)
                _titleText = If(value, "")
                For Each c As Control In Controls
                    If TypeOf c Is MetroShell Then CType(c, MetroShell).UpdateTitle()
                Next
            End Set
        End Property

        ''' <summary>Text as the program set it; WinForms itself, which draws the caption (an MDI child's too),
        ''' reads TitleText when that is set.</summary>
        Public Overrides Property Text As String
            <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
            Get
                If _titleText <> "" AndAlso New Diagnostics.StackFrame(1).GetMethod().Module.Assembly Is GetType(Form).Assembly Then Return _titleText
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
            End Set
        End Property

        ''' <summary>
        ''' The corner sizes, FlattenMDIBorder and HelpButtonText are only stored in this stub. The
        ''' form keeps the standard Windows frame and caption instead of the frame that DotNetBar
        ''' draws itself.
        ''' </summary>
        Public Property BottomLeftCornerSize As Integer
        Public Property BottomRightCornerSize As Integer
        Public Property TopLeftCornerSize As Integer
        Public Property TopRightCornerSize As Integer
        Public Property FlattenMDIBorder As Boolean
        Public Property HelpButtonText As String

        Protected Overrides Sub OnLoad(e As EventArgs)
            StyleManager.ApplyCurrent(Me)
            MyBase.OnLoad(e)
        End Sub
    End Class

    ''' <summary>Texts of the ribbon's own menus and dialogs (only stored).</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class MetroShellSystemText
        Public Property MaximizeRibbonText As String
        Public Property MinimizeRibbonText As String
        Public Property QatAddItemText As String
        Public Property QatCustomizeMenuLabel As String
        Public Property QatCustomizeText As String
        Public Property QatDialogAddButton As String
        Public Property QatDialogCancelButton As String
        Public Property QatDialogCaption As String
        Public Property QatDialogCategoriesLabel As String
        Public Property QatDialogOkButton As String
        Public Property QatDialogPlacementCheckbox As String
        Public Property QatDialogRemoveButton As String
        Public Property QatPlaceAboveRibbonText As String
        Public Property QatPlaceBelowRibbonText As String
        Public Property QatRemoveItemText As String
    End Class

    ''' <summary>
    ''' Ribbon: a caption row (form title and quick-access items), a row with the tab items and the
    ''' other items, and below them the panel of the selected tab (panels are child controls).
    ''' </summary>
    Public Class MetroShell
        Inherits Control
        Implements IItemOwner

        Private ReadOnly _caption As New ItemStrip()
        Private ReadOnly _strip As New ItemStrip()
        Private ReadOnly _title As New ToolStripLabel()
        Private ReadOnly _items As SubItemsCollection
        Private ReadOnly _quick As SubItemsCollection
        Private _form As Form
        Private _tabFont As Font

        Public Sub New()
            _items = New SubItemsCollection(Me)
            _quick = New SubItemsCollection(Me)
            _title.Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold)
            Controls.Add(_strip)
            Controls.Add(_caption)
            AddHandler _strip.SizeChanged, AddressOf StripSizeChanged
            AddHandler _caption.SizeChanged, AddressOf StripSizeChanged
            RebuildStrips()
        End Sub

        ' A shell without tab panels grows when its item rows need more height than it has.
        Private Sub StripSizeChanged(sender As Object, e As EventArgs)
            If Controls.Count > 2 Then Return
            Dim need = _strip.Bottom + 2
            If need > Height Then Height = need
        End Sub

        Public ReadOnly Property Items As SubItemsCollection
            Get
                Return _items
            End Get
        End Property

        Public ReadOnly Property QuickToolbarItems As SubItemsCollection
            Get
                Return _quick
            End Get
        End Property

        ''' <summary>
        ''' BackgroundStyle is never read in this stub; the shell's look comes only from BackColor
        ''' and ForeColor, which are copied to both strips.
        ''' </summary>
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public ReadOnly Property SystemText As New MetroShellSystemText()

        Public Property CaptionVisible As Boolean
            Get
                Return _caption.Visible
            End Get
            Set(value As Boolean)
                _caption.Visible = value
            End Set
        End Property

        ''' <summary>
        ''' These are only stored in this stub. The caption row shows no help, settings or icon
        ''' buttons, there are no key tips or customize dialog, and the tab row always sits below
        ''' the caption row whatever TabStripDock says.
        ''' </summary>
        Public Property HelpButtonVisible As Boolean
        Public Property HelpButtonText As String
        Public Property SettingsButtonVisible As Boolean
        Public Property ShowIcon As Boolean
        Public Property UseCustomizeDialog As Boolean
        Public Property KeyTipsFont As Font
        Public Property TabStripDock As eMetroTabStripDock

        Public Property TabStripFont As Font
            Get
                Return _tabFont
            End Get
            Set(value As Font)
                _tabFont = value
                RebuildStrips()
            End Set
        End Property

        Private Sub ItemsChanged() Implements IItemOwner.ItemsChanged
            RebuildStrips()
        End Sub

        Private Sub RebuildStrips()
            _caption.Fill(_quick, _title)
            For Each t In _items.OfType(Of MetroTabItem)()
                t.Shell = Me
            Next
            _strip.Fill(_items)
            UpdateTabs()
        End Sub

        Friend ReadOnly Property TabFont As Font
            Get
                Return _tabFont
            End Get
        End Property

        ''' <summary>Keeps one tab checked and shows only its panel.</summary>
        Friend Sub UpdateTabs(Optional selected As MetroTabItem = Nothing)
            Dim tabs = _items.OfType(Of MetroTabItem)().ToList()
            If tabs.Count = 0 Then Return
            If selected Is Nothing Then selected = tabs.FirstOrDefault(Function(t) t.Checked)
            If selected Is Nothing Then selected = tabs.FirstOrDefault(Function(t) t.Panel IsNot Nothing)
            For Each t In tabs
                t.SetChecked(t Is selected)
            Next
            ' Hide the others first, then show the selected one, so the layout changes once.
            For Each t In tabs
                If t IsNot selected AndAlso t.Panel IsNot Nothing Then t.Panel.Visible = False
            Next
            If selected IsNot Nothing AndAlso selected.Panel IsNot Nothing Then
                selected.Panel.Visible = True
                selected.Panel.BringToFront()
            End If
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            ' The strips go to the back of the z-order so that they dock first, above the panels.
            If e.Control IsNot _strip AndAlso e.Control IsNot _caption Then
                _strip.SendToBack()
                _caption.SendToBack()
                UpdateTabs()
            End If
        End Sub

        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            If _form IsNot Nothing Then RemoveHandler _form.TextChanged, AddressOf FormTextChanged
            _form = TryCast(Parent, Form)
            If _form IsNot Nothing Then AddHandler _form.TextChanged, AddressOf FormTextChanged
            UpdateTitle()
        End Sub

        Private Sub FormTextChanged(sender As Object, e As EventArgs)
            UpdateTitle()
        End Sub

        Friend Sub UpdateTitle()
            Dim t As String = ""
            Dim mf = TryCast(_form, MetroForm)
            If mf IsNot Nothing AndAlso mf.TitleText <> "" Then
                t = mf.TitleText
            ElseIf _form IsNot Nothing Then
                t = _form.Text
            End If
            _title.Text = t.Replace("&", "&&")
        End Sub

        Protected Overrides Sub OnBackColorChanged(e As EventArgs)
            MyBase.OnBackColorChanged(e)
            _caption.BackColor = BackColor
            _strip.BackColor = BackColor
        End Sub

        Protected Overrides Sub OnForeColorChanged(e As EventArgs)
            MyBase.OnForeColorChanged(e)
            _caption.ForeColor = ForeColor
            _strip.ForeColor = ForeColor
        End Sub
    End Class

    Public Class MetroTabItem
        Inherits ButtonItem

        Private _checked As Boolean
        Private _panel As MetroTabPanel
        Friend Shell As MetroShell

        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                _checked = value
                If Shell IsNot Nothing Then
                    Shell.UpdateTabs(If(value, Me, Nothing))
                Else
                    Changed()
                End If
            End Set
        End Property

        Public Property Panel As MetroTabPanel
            Get
                Return _panel
            End Get
            Set(value As MetroTabPanel)
                _panel = value
                If Shell IsNot Nothing Then Shell.UpdateTabs()
            End Set
        End Property

        Friend Sub SetChecked(value As Boolean)
            _checked = value
            Changed()
        End Sub

        Friend Overrides Sub DoClick()
            Checked = True
            MyBase.DoClick()
        End Sub

        Protected Friend Overrides Sub UpdateView(v As ToolStripItem)
            MyBase.UpdateView(v)
            Dim b = TryCast(v, ToolStripButton)
            If b IsNot Nothing Then b.Checked = _checked
            If Shell IsNot Nothing AndAlso Shell.TabFont IsNot Nothing Then v.Font = Shell.TabFont
        End Sub
    End Class

    Public Class MetroTabPanel
        Inherits Panel

        ''' <summary>
        ''' These are only stored in this stub. The panel is a plain Panel drawn with its own
        ''' BackColor, whereas DotNetBar paints it from these styles.
        ''' </summary>
        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public ReadOnly Property Style As New ElementStyle()
        Public ReadOnly Property StyleMouseDown As New ElementStyle()
        Public ReadOnly Property StyleMouseOver As New ElementStyle()
    End Class

    Public Class MetroStatusBar
        Inherits Control
        Implements IItemOwner

        Private ReadOnly _strip As New ItemStrip()
        Private ReadOnly _items As SubItemsCollection

        Public Sub New()
            _items = New SubItemsCollection(Me)
            _strip.Dock = DockStyle.Fill
            Controls.Add(_strip)
        End Sub

        Public ReadOnly Property Items As SubItemsCollection
            Get
                Return _items
            End Get
        End Property

        Protected Overrides ReadOnly Property DefaultSize As Size
            Get
                Return New Size(200, 22)
            End Get
        End Property

        ''' <summary>
        ''' BackgroundStyle, ContainerControlProcessDialogKey and DragDropSupport are only stored in
        ''' this stub, so the bar does no drag-and-drop of items and no dialog-key handling of its
        ''' own.
        ''' </summary>
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public Property ContainerControlProcessDialogKey As Boolean
        Public Property DragDropSupport As Boolean

        Private Sub ItemsChanged() Implements IItemOwner.ItemsChanged
            _strip.Fill(_items)
        End Sub

        Protected Overrides Sub OnBackColorChanged(e As EventArgs)
            MyBase.OnBackColorChanged(e)
            _strip.BackColor = BackColor
        End Sub

        Protected Overrides Sub OnForeColorChanged(e As EventArgs)
            MyBase.OnForeColorChanged(e)
            _strip.ForeColor = ForeColor
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            _strip.Font = Font
        End Sub
    End Class

End Namespace

Namespace DevComponents.DotNetBar.Metro.ColorTables

    ''' <summary>Canvas and base colour of a Metro theme; stored in My.Settings as "canvas, base".</summary>
    <TypeConverter(GetType(MetroColorGeneratorParametersConverter)), Serializable>
    Public Class MetroColorGeneratorParameters

        Public Sub New()
        End Sub

        Public Sub New(canvasColor As Color, baseColor As Color)
            Me.CanvasColor = canvasColor
            Me.BaseColor = baseColor
        End Sub

        Public Sub New(canvasColor As Color, baseColor As Color, themeName As String)
            Me.New(canvasColor, baseColor)
            Me.ThemeName = themeName
        End Sub

        <Xml.Serialization.XmlIgnore>
        Public Property CanvasColor As Color
        <Xml.Serialization.XmlIgnore>
        Public Property BaseColor As Color
        Public Property ThemeName As String = ""

        ' Colours as HTML text, for XML serialization.
        Public Property CanvasColorHtml As String
            Get
                Return ColorTranslator.ToHtml(CanvasColor)
            End Get
            Set(value As String)
                CanvasColor = If(String.IsNullOrEmpty(value), Color.Empty, ColorTranslator.FromHtml(value))
            End Set
        End Property

        Public Property BaseColorHtml As String
            Get
                Return ColorTranslator.ToHtml(BaseColor)
            End Get
            Set(value As String)
                BaseColor = If(String.IsNullOrEmpty(value), Color.Empty, ColorTranslator.FromHtml(value))
            End Set
        End Property

        Public Shared Function GetAllPredefinedThemes() As MetroColorGeneratorParameters()
            Return {
                New MetroColorGeneratorParameters(Color.White, Color.FromArgb(43, 87, 154), "Default"),
                New MetroColorGeneratorParameters(Color.White, Color.FromArgb(0, 114, 198), "Blue"),
                New MetroColorGeneratorParameters(Color.White, Color.FromArgb(33, 115, 70), "Green"),
                New MetroColorGeneratorParameters(Color.White, Color.FromArgb(210, 71, 38), "Orange"),
                New MetroColorGeneratorParameters(Color.White, Color.FromArgb(164, 55, 58), "Red"),
                New MetroColorGeneratorParameters(Color.White, Color.FromArgb(128, 57, 123), "Purple"),
                New MetroColorGeneratorParameters(Color.FromArgb(240, 240, 240), Color.FromArgb(68, 68, 68), "Gray"),
                New MetroColorGeneratorParameters(Color.FromArgb(45, 45, 48), Color.FromArgb(30, 30, 30), "Dark")}
        End Function

        Public Overrides Function ToString() As String
            Return MetroColorGeneratorParametersConverter.ColorText(CanvasColor) & ", " & MetroColorGeneratorParametersConverter.ColorText(BaseColor)
        End Function
    End Class

    Public Class MetroColorGeneratorParametersConverter
        Inherits TypeConverter

        Friend Shared Function ColorText(c As Color) As String
            Return If(c.IsEmpty, "", ColorTranslator.ToHtml(c))
        End Function

        Private Shared Function ParseColor(s As String) As Color
            s = s.Trim()
            Return If(s = "", Color.Empty, ColorTranslator.FromHtml(s))
        End Function

        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As Type) As Boolean
            Return destinationType Is GetType(String) OrElse MyBase.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
            Dim s = TryCast(value, String)
            If s Is Nothing Then Return MyBase.ConvertFrom(context, culture, value)
            Dim parts = s.Split(New Char() {","c}, 2)
            Return New MetroColorGeneratorParameters(ParseColor(parts(0)), If(parts.Length > 1, ParseColor(parts(1)), Color.Empty))
        End Function

        Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As Type) As Object
            If destinationType Is GetType(String) AndAlso TypeOf value Is MetroColorGeneratorParameters Then Return value.ToString()
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>Only the type of a setting the program never reads; stored as an empty text.</summary>
    <TypeConverter(GetType(MetroTileColorTableConverter)), Serializable>
    Public Class MetroTileColorTable
        Public Property Name As String = ""
    End Class

    Public Class MetroTileColorTableConverter
        Inherits TypeConverter

        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As Type) As Boolean
            Return destinationType Is GetType(String) OrElse MyBase.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
            If TypeOf value Is String Then Return New MetroTileColorTable() With {.Name = CStr(value)}
            Return MyBase.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As Type) As Object
            If destinationType Is GetType(String) AndAlso TypeOf value Is MetroTileColorTable Then Return CType(value, MetroTileColorTable).Name
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

End Namespace
