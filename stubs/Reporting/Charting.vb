' Stand-in for the report library's chart item (Telerik.Reporting.Chart) and its chart model
' (namespaces Telerik.Reporting.Charting and .Styles): plain objects that take the values the designers
' and the chart code (daBaseGraphicXY) give them. The renderer writes the chart's title, axis labels and
' the points of each series as text.
Imports Telerik.Reporting.Charting
Imports Telerik.Reporting.Charting.Styles

Namespace Telerik.Reporting

    Public Class Chart
        Inherits ReportItem

        Public ReadOnly Property Series As New ChartSeriesCollection()
        Public ReadOnly Property ChartTitle As New ChartTitle()
        Public ReadOnly Property Legend As New ChartLegend()
        Public ReadOnly Property PlotArea As New ChartPlotArea()
        Public ReadOnly Property CustomPalettes As New PaletteCollection()
        Public ReadOnly Property Appearance As New StyleChart()
        Public Property SeriesPalette As String = ""
        ''' <summary>
        ''' BitmapResolution, ImageFormat, Skin, the palettes and every Appearance object are only
        ''' stored here and shape nothing the stub produces, whereas Telerik's chart uses them to
        ''' render itself as an image.
        ''' </summary>
        Public Property BitmapResolution As Single = 96
        Public Property ImageFormat As System.Drawing.Imaging.ImageFormat
        Public Property IntelligentLabelsEnabled As Boolean
        Public Property AutoLayout As Boolean
        Public Property Skin As String = ""
        Public Property DefaultType As ChartSeriesType = ChartSeriesType.Line

        ''' <summary>The chart as text lines: title, axis labels and each series' points.</summary>
        Friend Function prf_TextLines(ByVal pCulture As Globalization.CultureInfo) As List(Of String)
            ' Instead of an image, the chart comes out as text lines in a fixed order: the title,
            ' the axis labels, the labels of visible marked zones, then for each visible series
            ' its name and its points.
            Dim lines As New List(Of String)
            ' The > "" test uses VB string ordering, in which Nothing compares like "", so a
            ' missing or empty text writes nothing.
            If ChartTitle.Visible AndAlso ChartTitle.TextBlock.Text > "" Then lines.Add(ChartTitle.TextBlock.Text)
            Dim axes As String = ""
            If PlotArea.XAxis.AxisLabel.TextBlock.Text > "" Then axes &= "X: " & PlotArea.XAxis.AxisLabel.TextBlock.Text & "  "
            If PlotArea.YAxis.AxisLabel.TextBlock.Text > "" Then axes &= "Y: " & PlotArea.YAxis.AxisLabel.TextBlock.Text & "  "
            If PlotArea.YAxis2.AxisLabel.TextBlock.Text > "" Then axes &= "Y2: " & PlotArea.YAxis2.AxisLabel.TextBlock.Text
            ' Each label that is present adds a two-space gap, and Trim drops the trailing one, so
            ' an X label "Time" with no Y labels yields "X: Time".
            If axes.Trim() > "" Then lines.Add(axes.Trim())
            For Each z As ChartMarkedZone In PlotArea.MarkedZones
                If z.Visible AndAlso z.Label.TextBlock.Text > "" Then lines.Add(z.Label.TextBlock.Text)
            Next
            ' The empty-series message appears only when the collection holds no series at all; a
            ' chart whose series are all hidden writes neither the message nor any points.
            If Series.Count = 0 Then
                If PlotArea.EmptySeriesMessage.Visible AndAlso PlotArea.EmptySeriesMessage.TextBlock.Text > "" Then
                    lines.Add(PlotArea.EmptySeriesMessage.TextBlock.Text)
                End If
                Return lines
            End If
            For Each s As ChartSeries In Series
                If Not s.Visible Then Continue For
                lines.Add(s.Name)
                Dim points As New List(Of String)
                For Each p As ChartSeriesItem In s.Items
                    ' X and Y get at most three decimals in pCulture, so X 1.5 and Y 2.25678 give
                    ' "1.5; 2.257", with decimal commas under a culture such as de-DE, and any
                    ' item label follows after a space.
                    Dim point As String = p.XValue.ToString("0.###", pCulture) & "; " & p.YValue.ToString("0.###", pCulture)
                    If p.Label.TextBlock.Text > "" Then point &= " " & p.Label.TextBlock.Text
                    points.Add(point)
                Next
                ' A few points a line, so that long series stay readable.
                For i As Integer = 0 To points.Count - 1 Step 6
                    ' Stepping by six, 14 points give three lines of 6, 6 and 2 points, each
                    ' indented two spaces with three spaces between points.
                    lines.Add("  " & String.Join("   ", points.Skip(i).Take(6)))
                Next
            Next
            Return lines
        End Function
    End Class

End Namespace

Namespace Telerik.Reporting.Charting

    Public Enum ChartSeriesType
        Line
        Point
        Bar
        Area
        Spline
        ScatterLine
    End Enum

    Public Enum ChartYAxisType
        Primary
        Secondary
    End Enum

    Public Enum ChartLabelLocation
        Auto
        Inside
        Outside
    End Enum

    Public Class TextBlock
        Public Property Text As String = ""
        Public Property Visible As Boolean = True
        Public ReadOnly Property Appearance As New StyleTextBlock()
    End Class

    Public Class ChartTitle
        Public ReadOnly Property TextBlock As New TextBlock()
        Public ReadOnly Property Appearance As New StyleLabel()
        Public ReadOnly Property Marker As New ChartMarker()
        Public Property Visible As Boolean = True
    End Class

    Public Class ChartMarker
        Public ReadOnly Property Appearance As New StyleMarker()
        Public Property Visible As Boolean
    End Class

    Public Class ChartLabel
        Public ReadOnly Property TextBlock As New TextBlock()
        Public ReadOnly Property Appearance As New StyleLabel()
        Public ReadOnly Property Marker As New ChartMarker()
        Public Property Visible As Boolean = True
    End Class

    Public Class ChartLegend
        Public ReadOnly Property Appearance As New StyleLabel()
        Public ReadOnly Property TextBlock As New TextBlock()
        Public ReadOnly Property Marker As New ChartMarker()
        Public Property Visible As Boolean = True
    End Class

    Public Class ChartAxisItem
        Public Sub New()
        End Sub
        Public Sub New(ByVal pText As String)
            TextBlock.Text = pText
        End Sub
        Public Property Value As Double
        Public ReadOnly Property TextBlock As New TextBlock()
        Public Property Visible As Boolean = True
    End Class

    Public Class ChartAxis
        Public ReadOnly Property AxisLabel As New ChartLabel()
        Public ReadOnly Property Appearance As New StyleAxis()
        Public ReadOnly Property Items As New List(Of ChartAxisItem)
        Public Property AutoScale As Boolean = True
        Public Property MinValue As Double
        Public Property MaxValue As Double
        Public Property [Step] As Double = 1
        Public Property Visible As Boolean = True
        Public Property IsZeroBased As Boolean = True
        Public Property LayoutMode As Integer

        ''' <summary>Sets a fixed range; the axis stops scaling itself.</summary>
        Public Sub AddRange(ByVal pMinValue As Double, ByVal pMaxValue As Double, ByVal pStep As Double)
            ' Only stores the range and turns AutoScale off, leaving Items as it is, whereas
            ' Telerik's AddRange fills the axis with items from min to max by step.
            AutoScale = False
            MinValue = pMinValue
            MaxValue = pMaxValue
            [Step] = pStep
        End Sub
    End Class

    Public Class ChartMarkedZone
        Public Property Name As String = ""
        Public Property ValueStartX As Double
        Public Property ValueEndX As Double
        Public Property ValueStartY As Double
        Public Property ValueEndY As Double
        Public ReadOnly Property Label As New ChartLabel()
        Public ReadOnly Property Appearance As New StyleMarkedZone()
        Public Property Visible As Boolean = True
    End Class

    Public Class ChartPlotArea
        Public ReadOnly Property XAxis As New ChartAxis()
        Public ReadOnly Property YAxis As New ChartAxis()
        Public ReadOnly Property YAxis2 As New ChartAxis()
        Public ReadOnly Property Appearance As New StylePlotArea()
        Public ReadOnly Property EmptySeriesMessage As New ChartLabel()
        Public ReadOnly Property MarkedZones As New List(Of ChartMarkedZone)
        Public ReadOnly Property DataTable As New ChartLabel()
    End Class

    Public Class ChartSeriesItem
        Public Sub New()
        End Sub
        Public Sub New(ByVal pXValue As Double, ByVal pYValue As Double)
            XValue = pXValue
            YValue = pYValue
        End Sub
        Public Sub New(ByVal pYValue As Double)
            YValue = pYValue
        End Sub
        Public Property XValue As Double
        Public Property YValue As Double
        Public Property Name As String = ""
        Public Property Empty As Boolean
        Public ReadOnly Property Label As New ChartLabel()
        Public ReadOnly Property Appearance As New StyleSeriesItem()
        Public Property PointMark As New ChartMarker()
    End Class

    Public Class ChartSeriesItemsCollection
        Inherits System.Collections.ObjectModel.Collection(Of ChartSeriesItem)
        Public Overloads Sub Add(ByVal pXValue As Double, ByVal pYValue As Double)
            Add(New ChartSeriesItem(pXValue, pYValue))
        End Sub
        Public Sub AddRange(ByVal pItems As IEnumerable(Of ChartSeriesItem))
            For Each i As ChartSeriesItem In pItems
                Add(i)
            Next
        End Sub
    End Class

    Public Class ChartSeries
        Public Sub New()
        End Sub
        Public Sub New(ByVal pName As String)
            Name = pName
        End Sub
        Public Sub New(ByVal pName As String, ByVal pType As ChartSeriesType)
            Name = pName
            Type = pType
        End Sub
        Public Property Name As String = ""
        Public Property Type As ChartSeriesType = ChartSeriesType.Line
        Public Property YAxisType As ChartYAxisType = ChartYAxisType.Primary
        Public Property Visible As Boolean = True
        Public Property DataXColumn As String = ""
        Public Property DataYColumn As String = ""
        Public ReadOnly Property Items As New ChartSeriesItemsCollection()
        Public ReadOnly Property Appearance As New StyleSeries()

        Public Sub AddItem(ByVal pXValue As Double, ByVal pYValue As Double)
            Items.Add(New ChartSeriesItem(pXValue, pYValue))
        End Sub

        Public Sub Clear()
            Items.Clear()
        End Sub
    End Class

    Public Class ChartSeriesCollection
        Inherits System.Collections.ObjectModel.Collection(Of ChartSeries)
        Public Sub AddRange(ByVal pItems As IEnumerable(Of ChartSeries))
            For Each i As ChartSeries In pItems
                Add(i)
            Next
        End Sub
        Default Public Overloads ReadOnly Property Item(ByVal pName As String) As ChartSeries
            Get
                For Each s As ChartSeries In Me
                    If s.Name = pName Then Return s
                Next
                Return Nothing
            End Get
        End Property
        Public Function GetSeries(ByVal pIndex As Integer) As ChartSeries
            Return Me(pIndex)
        End Function
    End Class

    Public Class PaletteItem
        Public Sub New()
        End Sub
        Public Sub New(ByVal pMainColor As Color, ByVal pSecondColor As Color)
            MainColor = pMainColor
            SecondColor = pSecondColor
        End Sub
        Public Property Name As String = ""
        Public Property MainColor As Color
        Public Property SecondColor As Color
    End Class

    Public Class PaletteItemsCollection
        Inherits System.Collections.ObjectModel.Collection(Of PaletteItem)
        Public Sub AddRange(ByVal pItems As IEnumerable(Of PaletteItem))
            For Each i As PaletteItem In pItems
                Add(i)
            Next
        End Sub
    End Class

    Public Class Palette
        Public Property Name As String = ""
        Public ReadOnly Property Items As New PaletteItemsCollection()
    End Class

    Public Class PaletteCollection
        Inherits System.Collections.ObjectModel.Collection(Of Palette)
        Public Sub AddRange(ByVal pItems As IEnumerable(Of Palette))
            For Each i As Palette In pItems
                Add(i)
            Next
        End Sub
    End Class

End Namespace

Namespace Telerik.Reporting.Charting.Styles

    Public Enum AlignedPositions
        None = 0
        Top = 1
        Bottom = 2
        Left = 4
        Right = 8
        Center = 16
        TopLeft = 5
        TopRight = 9
        BottomLeft = 6
        BottomRight = 10
    End Enum

    Public Enum UnitType
        Pixel
        Percentage
    End Enum

    ''' <summary>A chart length: pixels or a percentage ("16%").</summary>
    Public Class Unit
        Public Sub New()
        End Sub
        Public Sub New(ByVal pValue As Double)
            Value = pValue
        End Sub
        Public Sub New(ByVal pValue As Double, ByVal pType As UnitType)
            Value = pValue
            Type = pType
        End Sub
        Public Sub New(ByVal pText As String)
            Dim t As String = If(pText, "").Trim()
            If t.EndsWith("%") Then
                Type = UnitType.Percentage
                t = t.TrimEnd("%"c)
            ElseIf t.EndsWith("px", StringComparison.OrdinalIgnoreCase) Then
                t = t.Substring(0, t.Length - 2)
            End If
            Double.TryParse(t, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, Value)
        End Sub
        Public Property Value As Double
        Public Property Type As UnitType = UnitType.Pixel
    End Class

    Public Class ChartMargins
        Public Property Left As New Unit()
        Public Property Right As New Unit()
        Public Property Top As New Unit()
        Public Property Bottom As New Unit()
    End Class

    Public Class ChartPaddings
        Inherits ChartMargins
    End Class

    Public Class Dimensions
        Public Property Margins As New ChartMargins()
        Public Property Paddings As New ChartPaddings()
        Public Property Width As New Unit()
        Public Property Height As New Unit()
        Public Property AutoSize As Boolean = True
    End Class

    Public Class Corners
        Public Property RoundSize As Integer
    End Class

    Public Class FillStyle
        Public Property MainColor As Color
        Public Property SecondColor As Color
        Public Property FillType As Integer
        Public Property GammaCorrection As Boolean
    End Class

    Public Class LineStyle
        Public Property Color As Color
        Public Property Width As Single = 1
        Public Property Visible As Boolean = True
    End Class

    Public Class Position
        Public Property AlignedPosition As AlignedPositions = AlignedPositions.None
        Public Property Auto As Boolean = True
        Public Property X As Single
        Public Property Y As Single
    End Class

    Public Class TextProperties
        Public Property Color As Color
        Public Property Font As System.Drawing.Font
    End Class

    Public Class StyleBase
        Public Property Corners As New Corners()
        Public Property Dimensions As New Dimensions()
        Public ReadOnly Property FillStyle As New FillStyle()
        Public ReadOnly Property Border As New LineStyle()
        Public ReadOnly Property Position As New Position()
        Public Property Visible As Boolean = True
    End Class

    Public Class StyleTextBlock
        Inherits StyleBase
        Public ReadOnly Property TextProperties As New TextProperties()
    End Class

    Public Class StyleMarker
        Inherits StyleBase
    End Class

    Public Class StyleLabel
        Inherits StyleBase
        Public ReadOnly Property ItemMarkerAppearance As New StyleMarker()
        Public ReadOnly Property ItemTextAppearance As New StyleTextBlock()
    End Class

    Public Class StyleAxis
        Inherits StyleBase
        Public ReadOnly Property LabelAppearance As New StyleLabel()
        Public ReadOnly Property TextAppearance As New StyleTextBlock()
        Public ReadOnly Property MajorGridLines As New LineStyle()
        Public ReadOnly Property MinorGridLines As New LineStyle()
        Public Property CustomFormat As String = ""
        Public Property MajorTick As New LineStyle()
    End Class

    Public Class StylePlotArea
        Inherits StyleBase
        Public Property SeriesPalette As String = ""
    End Class

    Public Class StyleChart
        Inherits StyleBase
    End Class

    Public Class StyleMarkedZone
        Inherits StyleBase
    End Class

    Public Class StyleSeriesItem
        Inherits StyleBase
    End Class

    Public Class StyleSeries
        Inherits StyleBase
        Public ReadOnly Property LineSeriesAppearance As New LineStyle()
        Public ReadOnly Property PointMark As New StyleMarker()
        Public ReadOnly Property LabelAppearance As New StyleLabel()
        Public Property ShowLabels As Boolean = True
        Public Property LegendDisplayMode As Integer
    End Class

End Namespace
