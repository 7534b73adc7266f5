' Stand-in for the framework chart (namespace System.Windows.Forms.DataVisualization.Charting): the chart's
' model, the areas, axes, series, strip lines, titles, legends and annotations that daAnalysisGraphic sets.
' Own code written from the callers; Mono's own build of this library throws NotImplementedException.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Holds the chart's model objects only, and nothing here draws or measures anything on screen.
    ''' Each axis owns a scale view that reports either the zoomed window or the axis limits. Limits
    ''' left at NaN fall back to data limits, which stay 0..100 until RecalculateAxesScale reads the
    ''' enabled series. That recalculation reaches the series only through the back reference that
    ''' the area collection gives each area as it is inserted, so an area must be added there before
    ''' recalculating.
    ''' </summary>
    Public Enum AxisEnabled
        Auto
        [True]
        [False]
    End Enum

    Public Enum AxisType
        Primary
        Secondary
    End Enum

    Public Enum ChartDashStyle
        NotSet
        Dash
        DashDot
        DashDotDot
        Dot
        Solid
    End Enum

    Public Enum DateTimeIntervalType
        Auto
        Number
        Years
        Months
        Weeks
        Days
        Hours
        Minutes
        Seconds
        Milliseconds
        NotSet
    End Enum

    <Flags>
    Public Enum GridTickTypes
        None = 0
        TickMark = 1
        Gridline = 2
        All = 3
    End Enum

    Public Enum LabelMarkStyle
        None
        SideMark
        LineSideMark
        Box
    End Enum

    Public Enum SeriesChartType
        Point
        FastPoint
        Line
    End Enum

    ''' <summary>Base of the elements a collection can find by Name.</summary>
    Public MustInherit Class ChartNamedElement
        Public Property Name As String = ""
    End Class

    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)

        Default Public Overloads ReadOnly Property Item(ByVal pName As String) As T
            Get
                For Each el As T In Me
                    If el.Name = pName Then Return el
                Next
                Throw New ArgumentException("No element named " & pName)
            End Get
        End Property
    End Class

    Public Class DataPoint
        Public Sub New()
            YValues = New Double() {0}
        End Sub
        Public Sub New(ByVal pX As Double, ByVal pY As Double)
            XValue = pX
            YValues = New Double() {pY}
        End Sub
        Public Property XValue As Double
        Public Property YValues As Double()
        Public Property Color As Color = Color.Empty
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        ''' <summary>Adds one point and returns its index.</summary>
        Public Function AddXY(ByVal pX As Object, ByVal pY As Object) As Integer
            Add(New DataPoint(Convert.ToDouble(pX), Convert.ToDouble(pY)))
            Return Count - 1
        End Function
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Public Sub New()
        End Sub
        Public Sub New(ByVal pName As String)
            Name = pName
        End Sub
        Public Property BorderWidth As Integer = 1
        Public Property ChartArea As String = ""
        ''' <summary>
        ''' The framework's series defaults to Column, while this stub defaults to Line and has no
        ''' Column member at all.
        ''' </summary>
        Public Property ChartType As SeriesChartType = SeriesChartType.Line
        Public Property Color As Color = Color.Empty
        Public Property Legend As String = ""
        Public Property Enabled As Boolean = True
        Public Property XAxisType As AxisType = AxisType.Primary
        Public ReadOnly Property Points As New DataPointCollection()
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)
    End Class

    Public Class Grid
        Public Sub New(ByVal pEnabled As Boolean)
            Enabled = pEnabled
        End Sub
        Public Property Enabled As Boolean
        ''' <summary>NaN follows the axis interval.</summary>
        Public Property Interval As Double = Double.NaN
        Public Property IntervalType As DateTimeIntervalType = DateTimeIntervalType.Auto
        Public Property LineColor As Color = Color.Black
        Public Property LineDashStyle As ChartDashStyle = ChartDashStyle.Solid
    End Class

    Public Class TickMark
        Inherits Grid
        Public Sub New(ByVal pEnabled As Boolean)
            MyBase.New(pEnabled)
        End Sub
    End Class

    Public Class LabelStyle
        Public Property Enabled As Boolean = True
    End Class

    Public Class CustomLabel
        Public Sub New()
        End Sub
        Public Sub New(ByVal pFromPosition As Double, ByVal pToPosition As Double, ByVal pText As String, ByVal pRowIndex As Integer, ByVal pMarkStyle As LabelMarkStyle)
            FromPosition = pFromPosition
            ToPosition = pToPosition
            Text = pText
            RowIndex = pRowIndex
            LabelMark = pMarkStyle
        End Sub
        Public Property FromPosition As Double
        Public Property ToPosition As Double
        Public Property Text As String = ""
        Public Property RowIndex As Integer
        Public Property LabelMark As LabelMarkStyle
        Public Property GridTicks As GridTickTypes = GridTickTypes.None
    End Class

    Public Class CustomLabelsCollection
        Inherits Collection(Of CustomLabel)
    End Class

    Public Class StripLine
        Public Property Interval As Double
        Public Property IntervalType As DateTimeIntervalType = DateTimeIntervalType.Auto
        Public Property IntervalOffset As Double
        Public Property IntervalOffsetType As DateTimeIntervalType = DateTimeIntervalType.Auto
        Public Property StripWidth As Double
        Public Property BackColor As Color = Color.Empty
        Public Property Text As String = ""
        Public Property TextAlignment As StringAlignment = StringAlignment.Far
    End Class

    Public Class StripLinesCollection
        Inherits Collection(Of StripLine)
    End Class

    ''' <summary>
    ''' The visible part of an axis: the whole Minimum..Maximum until Position and Size are set,
    ''' then Position..Position + Size, until ZoomReset.
    ''' </summary>
    Public Class AxisScaleView
        Private ReadOnly pr_axis As Axis
        Private pr_position As Double = Double.NaN
        Private pr_size As Double = Double.NaN

        Friend Sub New(ByVal pAxis As Axis)
            pr_axis = pAxis
        End Sub

        Public Property Position As Double
            Get
                Return pr_position
            End Get
            Set(ByVal value As Double)
                pr_position = value
            End Set
        End Property

        Public Property Size As Double
            Get
                Return pr_size
            End Get
            Set(ByVal value As Double)
                pr_size = value
            End Set
        End Property

        Public Property SmallScrollMinSize As Double = 1

        Public ReadOnly Property IsZoomed As Boolean
            Get
                Return Not Double.IsNaN(pr_position) AndAlso Not Double.IsNaN(pr_size) AndAlso pr_size > 0
            End Get
        End Property

        Public ReadOnly Property ViewMinimum As Double
            Get
                If IsZoomed Then Return pr_position
                Return pr_axis.prf_min()
            End Get
        End Property

        Public ReadOnly Property ViewMaximum As Double
            Get
                If IsZoomed Then Return pr_position + pr_size
                Return pr_axis.prf_max()
            End Get
        End Property

        ''' <summary>
        ''' Clears the whole zoom at once, whereas the framework's ZoomReset steps back only one
        ''' saved view from its zoom history.
        ''' </summary>
        Public Sub ZoomReset()
            pr_position = Double.NaN
            pr_size = Double.NaN
        End Sub
    End Class

    Public Class Axis
        Friend pr_dataMin As Double = 0
        Friend pr_dataMax As Double = 100

        Public Sub New()
            ScaleView = New AxisScaleView(Me)
        End Sub

        Public Property Enabled As AxisEnabled = AxisEnabled.Auto
        ''' <summary>NaN: taken from the data by RecalculateAxesScale.</summary>
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property Interval As Double
        Public Property Title As String = ""
        Public Property LineColor As Color = Color.Black
        Public ReadOnly Property LabelStyle As New LabelStyle()
        Public ReadOnly Property MajorGrid As New Grid(True)
        Public ReadOnly Property MinorGrid As New Grid(False)
        Public ReadOnly Property MajorTickMark As New TickMark(True)
        Public ReadOnly Property MinorTickMark As New TickMark(False)
        Public ReadOnly Property CustomLabels As New CustomLabelsCollection()
        Public ReadOnly Property StripLines As New StripLinesCollection()
        Public ReadOnly Property ScaleView As AxisScaleView

        Friend Function prf_min() As Double
            If Double.IsNaN(Minimum) Then Return pr_dataMin
            Return Minimum
        End Function

        Friend Function prf_max() As Double
            If Double.IsNaN(Maximum) Then Return pr_dataMax
            Return Maximum
        End Function

        ''' <summary>The label and grid step: the axis interval, else a fifth of the view.</summary>
        Friend Function prf_interval() As Double
            If Interval > 0 Then Return Interval
            Dim span As Double = ScaleView.ViewMaximum - ScaleView.ViewMinimum
            If span <= 0 Then Return 1
            Return span / 5
        End Function
    End Class

    Public Class Cursor
        Public Property Interval As Double = 1
        Public Property Position As Double = Double.NaN
        Public Property IsUserEnabled As Boolean
        Public Property IsUserSelectionEnabled As Boolean
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public Sub New()
        End Sub
        Public Sub New(ByVal pName As String)
            Name = pName
        End Sub
        Public ReadOnly Property AxisX As New Axis()
        Public ReadOnly Property AxisY As New Axis()
        Public ReadOnly Property AxisX2 As New Axis()
        Public ReadOnly Property AxisY2 As New Axis()
        Public ReadOnly Property CursorX As New Cursor()
        Public ReadOnly Property CursorY As New Cursor()
        Friend pr_chart As Chart

        ''' <summary>
        ''' Takes the automatic limits (those left at NaN) from the points of the enabled series.
        ''' </summary>
        Public Sub RecalculateAxesScale()
            If pr_chart Is Nothing Then Exit Sub
            prs_fit(AxisX, AxisY, AxisType.Primary)
            prs_fit(AxisX2, AxisY, AxisType.Secondary)
        End Sub

        Private Sub prs_fit(ByVal pAxisX As Axis, ByVal pAxisY As Axis, ByVal pType As AxisType)
            Dim xs As New List(Of Double)
            Dim ys As New List(Of Double)
            For Each s As Series In pr_chart.Series
                If s.Enabled AndAlso s.XAxisType = pType Then
                    For Each p As DataPoint In s.Points
                        xs.Add(p.XValue)
                        ys.Add(p.YValues(0))
                    Next
                End If
            Next
            If xs.Count = 0 Then Exit Sub
            ' The limits are the exact data extremes, and a flat run is widened by 1 (points all
            ' at x 3 give 3..4). The framework's chart rounds its automatic limits to a neat
            ' interval, and nothing here does that.
            pAxisX.pr_dataMin = xs.Min()
            pAxisX.pr_dataMax = If(xs.Max() > xs.Min(), xs.Max(), xs.Min() + 1)
            pAxisY.pr_dataMin = ys.Min()
            pAxisY.pr_dataMax = If(ys.Max() > ys.Min(), ys.Max(), ys.Min() + 1)
        End Sub
    End Class

    Public Class ChartAreaCollection
        Inherits ChartNamedElementCollection(Of ChartArea)
        Friend pr_chart As Chart

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As ChartArea)
            item.pr_chart = pr_chart
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class Legend
        Inherits ChartNamedElement
        Public Sub New()
        End Sub
        Public Sub New(ByVal pName As String)
            Name = pName
        End Sub
        Public Property Enabled As Boolean = True
    End Class

    Public Class LegendCollection
        Inherits ChartNamedElementCollection(Of Legend)
    End Class

    Public Class Title
        Inherits ChartNamedElement
        Public Sub New()
        End Sub
        Public Sub New(ByVal pText As String)
            Text = pText
        End Sub
        Public Property Text As String = ""
    End Class

    Public Class TitleCollection
        Inherits ChartNamedElementCollection(Of Title)

        ''' <summary>Adds a title showing pText.</summary>
        Public Overloads Function Add(ByVal pText As String) As Title
            Dim t As New Title(pText)
            t.Name = pText
            Add(t)
            Return t
        End Function
    End Class

    ''' <summary>
    ''' Placed by X and Y: axis values when AxisXName is set (anchored to the area's axes), else
    ''' percentages of the chart.
    ''' </summary>
    Public MustInherit Class Annotation
        Inherits ChartNamedElement
        Public Property X As Double = Double.NaN
        Public Property Y As Double = Double.NaN
        Public Property AnchorAlignment As ContentAlignment = ContentAlignment.BottomCenter
        Public Property AnchorX As Double = Double.NaN
        Public Property AnchorY As Double = Double.NaN
        Public Property AxisXName As String = ""
        Public Property YAxisName As String = ""
    End Class

    Public Class TextAnnotation
        Inherits Annotation
        Public Property Text As String = ""
    End Class

    Public Class AnnotationCollection
        Inherits ChartNamedElementCollection(Of Annotation)
    End Class

    Public Class CursorEventArgs
        Inherits EventArgs
        Public Sub New(ByVal pChartArea As ChartArea, ByVal pAxis As Axis, ByVal pNewPosition As Double)
            ChartArea = pChartArea
            Axis = pAxis
            NewPosition = pNewPosition
        End Sub
        Public ReadOnly Property ChartArea As ChartArea
        Public ReadOnly Property Axis As Axis
        Public ReadOnly Property NewPosition As Double
    End Class

End Namespace
