' Stand-in for System.Windows.Forms.DataVisualization.Charting (Mono's copy throws NotImplementedException,
' no other is to be had here): the chart model the program builds and reads back — series and their points,
' chart areas with axes and cursors, legends, titles, element positions, and the enums the program uses.
' The Chart control that holds and draws this model is in Chart.vb.

Namespace Global.System.Windows.Forms.DataVisualization.Charting

    ' Order and values 0..34 matter: the program lists the names and casts the menu index back.
    Public Enum SeriesChartType
        Point
        FastPoint
        Bubble
        Line
        Spline
        StepLine
        FastLine
        Bar
        StackedBar
        StackedBar100
        Column
        StackedColumn
        StackedColumn100
        Area
        SplineArea
        StackedArea
        StackedArea100
        Pie
        Doughnut
        Stock
        Candlestick
        Range
        SplineRange
        RangeBar
        RangeColumn
        Radar
        Polar
        ErrorBar
        BoxPlot
        Renko
        ThreeLineBreak
        Kagi
        PointAndFigure
        Funnel
        Pyramid
    End Enum

    ''' <summary>
    ''' Only None and Circle exist here, and Circle is 1, unlike the library, where Square comes
    ''' between them and Circle is 2, so a numeric cast of a marker style gives a different member.
    ''' </summary>
    Public Enum MarkerStyle
        None
        Circle
    End Enum

    ''' <summary>
    ''' Only three value types exist here, and DateTime is 2, unlike the library, which lists
    ''' several numeric types and String between Double and DateTime.
    ''' </summary>
    Public Enum ChartValueType
        Auto
        [Double]
        DateTime
    End Enum

    ''' <summary>
    ''' Only five interval types exist here, with Minutes, Hours and Days as 2, 3 and 4, unlike the
    ''' library, which also has Years, Months, Weeks, Seconds, Milliseconds and NotSet and orders
    ''' the units from longest to shortest.
    ''' </summary>
    Public Enum DateTimeIntervalType
        Auto
        Number
        Minutes
        Hours
        Days
    End Enum

    Public Enum LegendStyle
        Table
        Row
        Column
    End Enum

    ' Position and size in percent of the chart; Auto lets the chart place the element.
    Public Class ElementPosition
        Private mX, mY, mWidth, mHeight As Single
        Public Property Auto As Boolean = True

        Public Sub New()
        End Sub

        Public Sub New(x As Single, y As Single, width As Single, height As Single)
            mX = x : mY = y : mWidth = width : mHeight = height : Auto = False
        End Sub

        Public Property X As Single
            Get
                Return mX
            End Get
            Set(value As Single)
                mX = value : Auto = False
            End Set
        End Property

        Public Property Y As Single
            Get
                Return mY
            End Get
            Set(value As Single)
                mY = value : Auto = False
            End Set
        End Property

        Public Property Width As Single
            Get
                Return mWidth
            End Get
            Set(value As Single)
                mWidth = value : Auto = False
            End Set
        End Property

        Public Property Height As Single
            Get
                Return mHeight
            End Get
            Set(value As Single)
                mHeight = value : Auto = False
            End Set
        End Property

        Friend Function ToRectangle(bounds As RectangleF) As RectangleF
            Return New RectangleF(bounds.X + bounds.Width * mX / 100, bounds.Y + bounds.Height * mY / 100,
                                  bounds.Width * mWidth / 100, bounds.Height * mHeight / 100)
        End Function
    End Class

    Public Class LabelStyle
        Public Property Format As String = ""
        Public Property Angle As Integer
        Public Property Enabled As Boolean = True
    End Class

    Public Class AxisScaleView
        Public Property Zoomable As Boolean = True
        Public Property SmallScrollSize As Double = Double.NaN
        Public Property SmallScrollSizeType As DateTimeIntervalType = DateTimeIntervalType.Auto
    End Class

    ' Minimum/Maximum NaN means "from the data"; Interval 0 means automatic.
    Public Class Axis
        Public Property Title As String = ""
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property Interval As Double
        Public Property IntervalType As DateTimeIntervalType = DateTimeIntervalType.Auto
        Public Property IsReversed As Boolean
        Public Property IsMarginVisible As Boolean = True
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property ScaleView As New AxisScaleView
    End Class

    ' Type of ChartArea.CursorX/CursorY (the user's selection settings); named so that it does not hide
    ' WinForms' Cursor in the program's files that import this namespace.
    Public Class ChartCursor
        Public Property IsUserEnabled As Boolean
        Public Property IsUserSelectionEnabled As Boolean
        Public Property Interval As Double = 1
        Public Property IntervalType As DateTimeIntervalType = DateTimeIntervalType.Auto
    End Class

    ' Base of the named elements held by the chart's collections.
    Public MustInherit Class ChartNamedElement
        Implements IDisposable
        Public Property Name As String = ""
        Public Property Tag As Object
        Friend Owner As Chart
        Friend Collection As IList

        Friend Sub Changed()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub

        ' As in the real library, a disposed area or legend stays in its chart's collection until removed.
        Public Overridable Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Title
        Inherits ChartNamedElement
        Private mText As String = ""

        Public Sub New()
        End Sub

        Public Sub New(text As String)
            mText = text
        End Sub

        Public Property Text As String
            Get
                Return mText
            End Get
            Set(value As String)
                mText = value : Changed()
            End Set
        End Property
    End Class

    Public Class Legend
        Inherits ChartNamedElement
        Public Property DockedToChartArea As String = ""
        Public Property LegendStyle As LegendStyle = LegendStyle.Table
        Public Property Position As New ElementPosition
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Private mVisible As Boolean = True
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public ReadOnly Property CursorX As New ChartCursor
        Public ReadOnly Property CursorY As New ChartCursor
        Public Property Position As New ElementPosition

        ' Last drawn layout and scale, used for the user's zoom and the tooltips.
        Friend PlotRect As RectangleF
        Friend IsPolar As Boolean
        Friend XMin, XMax, YMin, YMax As Double
        Friend ViewXMin As Double = Double.NaN, ViewXMax As Double = Double.NaN
        Friend ViewYMin As Double = Double.NaN, ViewYMax As Double = Double.NaN

        Public Sub New()
        End Sub

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Axes As Axis()
            Get
                ' Gives only the X and Y axes, unlike the library, which also returns the
                ' secondary X2 and Y2 axes.
                Return New Axis() {AxisX, AxisY}
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(value As Boolean)
                mVisible = value : Changed()
            End Set
        End Property

        ' The scale is worked out from the data at each drawing; this redraws.
        Public Sub RecalculateAxesScale()
            Changed()
        End Sub
    End Class

    ' XValue holds dates as OLE automation dates.
    Public Class DataPoint
        Implements IComparable
        Public Property XValue As Double
        Public Property YValues As Double()
        Public Property ToolTip As String = ""

        Public Sub New()
            YValues = New Double() {0}
        End Sub

        Public Sub New(xValue As Double, yValue As Double)
            Me.XValue = xValue
            YValues = New Double() {yValue}
        End Sub

        ' Points compare by their first Y value (Points.Max()/Min() in the program).
        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            Dim other = TryCast(obj, DataPoint)
            If other Is Nothing Then Return 1
            Return YValues(0).CompareTo(other.YValues(0))
        End Function
    End Class

    Public Class DataPointCollection
        Implements IEnumerable(Of DataPoint)
        Private ReadOnly mList As New List(Of DataPoint)
        Private ReadOnly mSeries As Series

        Friend Sub New(series As Series)
            mSeries = series
        End Sub

        ' x may be a Date (kept as OADate), a number, or anything else (then the point's position).
        Public Function AddXY(xValue As Object, yValue As Object) As Integer
            Dim x As Double
            If TypeOf xValue Is Date Then
                x = CDate(xValue).ToOADate()
                If mSeries.XValueType = ChartValueType.Auto Then mSeries.XValueType = ChartValueType.DateTime
            ElseIf xValue IsNot Nothing AndAlso IsNumeric(xValue) Then
                x = CDbl(xValue)
            Else
                x = mList.Count + 1
            End If
            Dim y As Double = If(yValue Is Nothing OrElse IsDBNull(yValue), Double.NaN, CDbl(yValue))
            mList.Add(New DataPoint(x, y))
            mSeries.Changed()
            Return mList.Count - 1
        End Function

        Public Sub Add(point As DataPoint)
            mList.Add(point)
            mSeries.Changed()
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As DataPoint
            Get
                Return mList(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Public Sub Clear()
            mList.Clear()
            mSeries.Changed()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of DataPoint) Implements IEnumerable(Of DataPoint).GetEnumerator
            Return mList.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Private mChartType As SeriesChartType = SeriesChartType.Line
        Private mMarker As MarkerStyle = MarkerStyle.None
        Private mColor As Color = Color.Empty
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property BorderWidth As Integer = 1
        Public Property XValueType As ChartValueType = ChartValueType.Auto
        Public Property IsXValueIndexed As Boolean
        Public ReadOnly Property Points As DataPointCollection

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub

        Public Sub New(name As String)
            Me.New()
            Me.Name = name
        End Sub

        Public Property ChartType As SeriesChartType
            Get
                Return mChartType
            End Get
            Set(value As SeriesChartType)
                mChartType = value : Changed()
            End Set
        End Property

        Public Property MarkerStyle As MarkerStyle
            Get
                Return mMarker
            End Get
            Set(value As MarkerStyle)
                mMarker = value : Changed()
            End Set
        End Property

        ' Color.Empty: the chart's palette colour for the series' position.
        Public Property Color As Color
            Get
                Return mColor
            End Get
            Set(value As Color)
                mColor = value : Changed()
            End Set
        End Property
    End Class

    ' Named collection of chart elements: Add(name) / Add(element), Item by index or name, IndexOf (-1 when
    ' absent), FindByName, Remove, Clear, Count, For Each (over a copy, so elements may be disposed meanwhile).
    Public Class ChartNamedElementCollection(Of T As {ChartNamedElement, New})
        Implements IEnumerable(Of T)
        Private ReadOnly mList As New List(Of T)
        Private ReadOnly mChart As Chart
        Private ReadOnly mPrefix As String

        Friend Sub New(chart As Chart, prefix As String)
            mChart = chart
            mPrefix = prefix
        End Sub

        Public Function Add(name As String) As T
            Dim item As New T
            item.Name = name
            Add(item)
            Return item
        End Function

        Public Sub Add(item As T)
            If String.IsNullOrEmpty(item.Name) Then item.Name = mPrefix & (mList.Count + 1)
            If IndexOf(item.Name) >= 0 Then Throw New ArgumentException("A chart element with the name '" & item.Name & "' already exists in the '" & Me.GetType().Name & "'.")
            item.Owner = mChart
            item.Collection = DirectCast(mList, IList)
            mList.Add(item)
            mChart.ElementAdded(item)
            mChart.Invalidate()
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As T
            Get
                Return mList(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As T
            Get
                Dim i = IndexOf(name)
                If i < 0 Then Throw New ArgumentException("No element named '" & name & "' in the collection.")
                Return mList(i)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Public Function IndexOf(name As String) As Integer
            Return mList.FindIndex(Function(el) el.Name = name)
        End Function

        Public Function IndexOf(item As T) As Integer
            Return mList.IndexOf(item)
        End Function

        Public Function FindByName(name As String) As T
            Dim i = IndexOf(name)
            Return If(i < 0, Nothing, mList(i))
        End Function

        Public Function Remove(item As T) As Boolean
            Dim done = mList.Remove(item)
            If done Then item.Owner = Nothing : item.Collection = Nothing
            mChart.Invalidate()
            Return done
        End Function

        Public Sub Clear()
            For Each el In mList
                el.Owner = Nothing : el.Collection = Nothing
            Next
            mList.Clear()
            mChart.Invalidate()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return DirectCast(mList.ToArray(), IEnumerable(Of T)).GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)
        Friend Sub New(chart As Chart)
            MyBase.New(chart, "Series")
        End Sub
    End Class

    Public Class ChartAreaCollection
        Inherits ChartNamedElementCollection(Of ChartArea)
        Friend Sub New(chart As Chart)
            MyBase.New(chart, "ChartArea")
        End Sub
    End Class

    Public Class LegendCollection
        Inherits ChartNamedElementCollection(Of Legend)
        Friend Sub New(chart As Chart)
            MyBase.New(chart, "Legend")
        End Sub
    End Class

    Public Class TitleCollection
        Inherits ChartNamedElementCollection(Of Title)
        Friend Sub New(chart As Chart)
            MyBase.New(chart, "Title")
        End Sub
    End Class

End Namespace
