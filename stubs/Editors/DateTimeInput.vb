' Stand-in for DevComponents DotNetBar Editors (commercial, not to be had here): DateTimeInput, a text
' field showing Value in CustomFormat with a drop-down button; the button or Alt+Down opens a
' calendar popup (MonthCalendar + hour/minute fields). Closing the popup raises PopupClose.
Imports System.ComponentModel
Imports DevComponents.DotNetBar

Namespace DevComponents.Editors.DateTimeAdv

    Public Enum eDateTimeSelectorVisibility
        Both
    End Enum

    Public Enum eTimeSelectorFormat
        Hours24
        Time24H
    End Enum

    ' The settings of the popup calendar (DateTimeInput.MonthCalendar).
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class MonthCalendarSettings
        Public Property BackgroundStyle As New ElementStyle
        Public Property CommandsBackgroundStyle As New ElementStyle
        Public Property NavigationBackgroundStyle As New ElementStyle
        ''' <summary>
        ''' CalendarDimensions and ClearButtonVisible are never read by this stub's popup, which
        ''' always shows one month and no Clear button, unlike DotNetBar, where they set the number
        ''' of months shown and show a Clear button.
        ''' </summary>
        Public Property CalendarDimensions As New Size(1, 1)
        Public Property ClearButtonVisible As Boolean
        Public Property TodayButtonVisible As Boolean = True
        Public Property DayClickAutoClosePopup As Boolean = True
        Public Property DisplayMonth As Date = Date.Today
        Public Property FirstDayOfWeek As DayOfWeek = DayOfWeek.Monday
    End Class

    Public Class DateTimeInput
        Inherits Control
        Implements ISupportInitialize

        Public Event ValueChanged As EventHandler
        Public Event PopupClose As EventHandler

        Private ReadOnly _Text As New TextBox With {.Dock = DockStyle.Fill}
        Private ReadOnly _Button As New Button With {.Dock = DockStyle.Right, .Width = 20, .Text = "▼", .TabStop = False, .Visible = False}
        Private _Value As Date = Date.Now
        Private _CustomFormat As String = ""
        Private _Initializing As Boolean
        Private _Popup As CalendarPopup
        Private _AltPressed As Boolean

        Public Property BackgroundStyle As New ElementStyle
        Public Property ButtonDropDown As New InputButtonSettings
        Public Property MonthCalendar As New MonthCalendarSettings
        ''' <summary>
        ''' Format is ignored here: the text always uses CustomFormat, or "g" when that is empty. In
        ''' DotNetBar, as in the WinForms DateTimePicker, Format picks the long, short or time
        ''' pattern, and CustomFormat applies only when Format is Custom.
        ''' </summary>
        Public Property Format As eDateTimePickerFormat = eDateTimePickerFormat.Custom
        ''' <summary>
        ''' DateTimeSelectorVisibility and TimeSelectorTimeFormat are only stored; the popup always
        ''' shows the month grid and 24-hour hour and minute fields, whereas in DotNetBar these
        ''' properties choose which selectors appear and how the time is shown.
        ''' </summary>
        Public Property DateTimeSelectorVisibility As eDateTimeSelectorVisibility
        Public Property TimeSelectorTimeFormat As eTimeSelectorFormat
        Public Property MinDate As Date = New Date(1753, 1, 1)
        Public Property Style As eDotNetBarStyle

        Public Sub New()
            Size = New Size(140, 22)
            _Button.Font = New Font(Font.FontFamily, 6.0F)
            Controls.Add(_Text)
            Controls.Add(_Button)
            AddHandler ButtonDropDown.Changed, Sub(s, e) _Button.Visible = ButtonDropDown.Visible
            AddHandler _Button.Click, Sub(s, e) ShowPopup()
            AddHandler _Text.KeyDown, AddressOf Input_KeyDown
            AddHandler _Text.Leave, Sub(s, e) CommitText()
            ShowValue()
        End Sub

        Public Property Value As Date
            Get
                Return _Value
            End Get
            Set(value As Date)
                If value = _Value Then Return
                _Value = value
                ShowValue()
                If Not _Initializing Then OnValueChanged(EventArgs.Empty)
            End Set
        End Property

        Public Property CustomFormat As String
            Get
                Return _CustomFormat
            End Get
            Set(value As String)
                _CustomFormat = value
                ShowValue()
            End Set
        End Property

        ' True while the calendar is shown; setting it opens or closes the calendar.
        Public Property IsPopupCalendarOpen As Boolean
            Get
                Return _Popup IsNot Nothing
            End Get
            Set(value As Boolean)
                If value AndAlso _Popup Is Nothing Then ShowPopup()
                If Not value AndAlso _Popup IsNot Nothing Then _Popup.Close()
            End Set
        End Property

        Private ReadOnly Property DisplayFormat As String
            Get
                Return If(String.IsNullOrEmpty(_CustomFormat), "g", _CustomFormat)
            End Get
        End Property

        Private Sub ShowValue()
            _Text.Text = _Value.ToString(DisplayFormat)
        End Sub

        ' Reads what the user typed; a text that is not a date puts the value back.
        Private Sub CommitText()
            If _Text.Text = _Value.ToString(DisplayFormat) Then Return
            Dim d As Date
            If Date.TryParseExact(_Text.Text, DisplayFormat, Nothing, Globalization.DateTimeStyles.AllowWhiteSpaces, d) OrElse Date.TryParse(_Text.Text, d) Then
                Value = d
            End If
            ShowValue()
        End Sub

        Private Sub Input_KeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode = Keys.Down AndAlso (e.Alt OrElse _AltPressed) Then
                e.Handled = True
                ShowPopup()
            ElseIf e.KeyCode = Keys.Enter Then
                e.Handled = True
                CommitText()
            End If
            ' Mono's SendKeys("%{DOWN}") sends Alt as a key-down of its own (no key code, no Alt
            ' modifier) just before Down.
            _AltPressed = (e.KeyCode = Keys.Menu OrElse e.KeyCode = Keys.None)
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            Input_KeyDown(Me, e)
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            _Text.Focus()
        End Sub

        Protected Overrides Sub OnBackColorChanged(e As EventArgs)
            MyBase.OnBackColorChanged(e)
            _Text.BackColor = BackColor
        End Sub

        Protected Overrides Sub OnForeColorChanged(e As EventArgs)
            MyBase.OnForeColorChanged(e)
            _Text.ForeColor = ForeColor
        End Sub

        Protected Overridable Sub OnValueChanged(e As EventArgs)
            RaiseEvent ValueChanged(Me, e)
        End Sub

        Protected Overridable Sub OnPopupClose(e As EventArgs)
            RaiseEvent PopupClose(Me, e)
        End Sub

        ' Opens the calendar under the control (or above it near the bottom of the screen).
        Private Sub ShowPopup()
            If _Popup IsNot Nothing Then Return
            CommitText()
            _Popup = New CalendarPopup(Me)
            Dim p = PointToScreen(New Point(0, Height))
            Dim area = Screen.FromControl(Me).WorkingArea
            If p.Y + _Popup.Height > area.Bottom Then p.Y = PointToScreen(Point.Empty).Y - _Popup.Height
            p.X = Math.Max(area.Left, Math.Min(p.X, area.Right - _Popup.Width))
            _Popup.Location = p
            AddHandler _Popup.FormClosed, AddressOf Popup_Closed
            _Popup.Show()
            _Popup.Activate()
        End Sub

        Private Sub Popup_Closed(sender As Object, e As FormClosedEventArgs)
            _Popup = Nothing
            If CanFocus Then _Text.Focus()
            OnPopupClose(EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _Initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _Initializing = False
        End Sub

        ' The drop-down: a borderless window with the month grid, the hour and minute, and
        ' Hoy / Aceptar. Picking a day or a time sets the input's Value at once.
        Private Class CalendarPopup
            Inherits Form
            Implements IMessageFilter

            Private ReadOnly _Owner As DateTimeInput
            Private ReadOnly _Grid As MonthGrid
            Private ReadOnly _Hour As New NumericUpDown With {.Maximum = 23, .Width = 45}
            Private ReadOnly _Minute As New NumericUpDown With {.Maximum = 59, .Width = 45}
            Private _Loading As Boolean = True

            Public Sub New(owner As DateTimeInput)
                _Owner = owner
                Dim cal = owner.MonthCalendar
                FormBorderStyle = FormBorderStyle.None
                ShowInTaskbar = False
                StartPosition = FormStartPosition.Manual
                KeyPreview = True
                TopMost = True
                BackColor = SystemColors.Window
                Font = owner.Font

                Dim v = owner.Value
                _Grid = New MonthGrid(v.Date, owner.MinDate.Date, cal.FirstDayOfWeek) With {.Location = New Point(1, 1)}
                _Hour.Value = v.Hour
                _Minute.Value = v.Minute
                Controls.Add(_Grid)

                Dim y = _Grid.Bottom + 4
                Dim lbl As New Label With {.Text = "Hora:", .AutoSize = True, .Location = New Point(4, y + 3)}
                _Hour.Location = New Point(44, y)
                Dim sep As New Label With {.Text = ":", .AutoSize = True, .Location = New Point(91, y + 3)}
                _Minute.Location = New Point(100, y)
                Controls.AddRange(New Control() {lbl, _Hour, sep, _Minute})

                y = _Hour.Bottom + 4
                Dim ok As New Button With {.Text = "Aceptar", .Width = 70}
                ok.Location = New Point(_Grid.Right - ok.Width - 2, y)
                AddHandler ok.Click, Sub(s, e) Close()
                Controls.Add(ok)
                If cal.TodayButtonVisible Then
                    Dim today As New Button With {.Text = "Hoy", .Width = 50, .Location = New Point(4, y)}
                    AddHandler today.Click, Sub(s, e) _Grid.SelectDay(Date.Today)
                    Controls.Add(today)
                End If
                ClientSize = New Size(_Grid.Right + 1, ok.Bottom + 4)

                AddHandler _Grid.DayClicked, Sub(s, e)
                                                 Apply()
                                                 If cal.DayClickAutoClosePopup Then Close()
                                             End Sub
                AddHandler _Hour.ValueChanged, Sub(s, e) Apply()
                AddHandler _Minute.ValueChanged, Sub(s, e) Apply()
                _Loading = False
            End Sub

            Private Sub Apply()
                If _Loading Then Return
                _Owner.Value = _Grid.Selected.AddHours(CDbl(_Hour.Value)).AddMinutes(CDbl(_Minute.Value))
            End Sub

            Protected Overrides Sub OnPaint(e As PaintEventArgs)
                MyBase.OnPaint(e)
                e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, 0, Width - 1, Height - 1)
            End Sub

            Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
                If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.Enter Then
                    e.Handled = True
                    Close()
                End If
                MyBase.OnKeyDown(e)
            End Sub

            ' A click outside the calendar closes it (Deactivate is not raised without a window
            ' manager). A click on the input's own drop-down button only closes it.
            Protected Overrides Sub OnShown(e As EventArgs)
                MyBase.OnShown(e)
                Application.AddMessageFilter(Me)
            End Sub

            Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
                Application.RemoveMessageFilter(Me)
                MyBase.OnFormClosed(e)
            End Sub

            Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
                Const WM_LBUTTONDOWN = &H201, WM_RBUTTONDOWN = &H204
                If m.Msg <> WM_LBUTTONDOWN AndAlso m.Msg <> WM_RBUTTONDOWN Then Return False
                Dim c = Control.FromHandle(m.HWnd)
                If c IsNot Nothing AndAlso (c Is Me OrElse Contains(c)) Then Return False
                BeginInvoke(New MethodInvoker(AddressOf Close))
                Return c Is _Owner._Button
            End Function

            Protected Overrides Sub OnDeactivate(e As EventArgs)
                MyBase.OnDeactivate(e)
                If Visible Then BeginInvoke(New MethodInvoker(AddressOf Close))
            End Sub
        End Class

        ' A month drawn as a grid: "<  month year  >" on top, then day names and 6 weeks.
        ' Days before MinDate are grey and cannot be picked.
        Private Class MonthGrid
            Inherits Control

            Public Event DayClicked As EventHandler
            Private Const CellW As Integer = 26, CellH As Integer = 20, Top0 As Integer = 2 * CellH
            Private _Month As Date
            Private ReadOnly _Min As Date
            Private ReadOnly _First As DayOfWeek
            Public Property Selected As Date

            Public Sub New(value As Date, minDate As Date, firstDay As DayOfWeek)
                SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
                Selected = value
                _Min = minDate
                _First = firstDay
                _Month = New Date(value.Year, value.Month, 1)
                Size = New Size(7 * CellW, Top0 + 6 * CellH)
                BackColor = SystemColors.Window
            End Sub

            Public Sub SelectDay(d As Date)
                Selected = d.Date
                _Month = New Date(d.Year, d.Month, 1)
                Invalidate()
                RaiseEvent DayClicked(Me, EventArgs.Empty)
            End Sub

            Private ReadOnly Property GridStart As Date
                Get
                    Return _Month.AddDays(-((CInt(_Month.DayOfWeek) - CInt(_First) + 7) Mod 7))
                End Get
            End Property

            Protected Overrides Sub OnPaint(e As PaintEventArgs)
                Dim g = e.Graphics
                g.Clear(BackColor)
                Dim center As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                g.FillRectangle(SystemBrushes.ActiveCaption, 0, 0, Width, CellH)
                Using bold As New Font(Font, FontStyle.Bold)
                    g.DrawString("<", bold, SystemBrushes.ActiveCaptionText, New RectangleF(0, 0, CellW, CellH), center)
                    g.DrawString(">", bold, SystemBrushes.ActiveCaptionText, New RectangleF(Width - CellW, 0, CellW, CellH), center)
                    g.DrawString(_Month.ToString("MMMM yyyy"), bold, SystemBrushes.ActiveCaptionText, New RectangleF(CellW, 0, Width - 2 * CellW, CellH), center)
                End Using
                Dim names = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.AbbreviatedDayNames
                For c = 0 To 6
                    g.DrawString(names((CInt(_First) + c) Mod 7), Font, SystemBrushes.GrayText, New RectangleF(c * CellW, CellH, CellW, CellH), center)
                Next
                g.DrawLine(SystemPens.ControlDark, 0, Top0 - 1, Width, Top0 - 1)
                Dim d = GridStart
                For i = 0 To 41
                    Dim r As New RectangleF((i Mod 7) * CellW, Top0 + (i \ 7) * CellH, CellW, CellH)
                    Dim brush = If(d.Month <> _Month.Month OrElse d < _Min, SystemBrushes.GrayText, SystemBrushes.WindowText)
                    If d = Selected Then
                        g.FillRectangle(SystemBrushes.Highlight, r)
                        brush = SystemBrushes.HighlightText
                    End If
                    If d = Date.Today Then g.DrawRectangle(Pens.Red, r.X, r.Y, r.Width - 1, r.Height - 1)
                    g.DrawString(d.Day.ToString(), Font, brush, r, center)
                    d = d.AddDays(1)
                Next
            End Sub

            Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
                MyBase.OnMouseDown(e)
                If e.Y < CellH Then
                    If e.X < CellW Then _Month = _Month.AddMonths(-1)
                    If e.X > Width - CellW Then _Month = _Month.AddMonths(1)
                    Invalidate()
                ElseIf e.Y >= Top0 Then
                    Dim d = GridStart.AddDays((e.Y - Top0) \ CellH * 7 + e.X \ CellW)
                    If d >= _Min Then SelectDay(d)
                End If
            End Sub
        End Class
    End Class

End Namespace
