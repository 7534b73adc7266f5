' Stand-in for the third-party WinForms control suite (namespaces Telerik.Charting, Telerik.Charting.Styles and
' the chart control of Telerik.WinControls.UI). Own code written from the callers in the parts: the chart's
' appearance is a tree of plain objects that hold the values the designers and code give them; the chart is
' a double-buffered Windows Forms control on whose Paint event the program's graphic classes draw the series.
Imports System.Drawing.Printing
Imports Telerik.Charting
Imports Telerik.Charting.Styles

Namespace Telerik.Charting.Styles

    Public Enum UnitType
        Pixel = 0
        Percentage = 1
    End Enum

    ''' <summary>A length in pixels ("12", "12px") or in percent of the chart ("5%").</summary>
    <Serializable>
    Public Structure Unit
        Public Sub New(pValue As Double)
            Value = pValue
            Type = UnitType.Pixel
        End Sub

        Public Sub New(pValue As Double, pType As UnitType)
            Value = pValue
            Type = pType
        End Sub

        Public Sub New(pText As String)
            Dim w_text As String = If(pText, "").Trim().ToLowerInvariant()
            Type = UnitType.Pixel
            If w_text.EndsWith("%") Then
                Type = UnitType.Percentage
                w_text = w_text.TrimEnd("%"c)
            ElseIf w_text.EndsWith("px") Then
                w_text = w_text.Substring(0, w_text.Length - 2)
            End If
            Value = If(w_text = "", 0, Double.Parse(w_text.Trim(), Globalization.CultureInfo.InvariantCulture))
        End Sub

        Public ReadOnly Property Value As Double
        Public ReadOnly Property Type As UnitType

        ''' <summary>The length in pixels, percentages taken of pTotal.</summary>
        Public Function ToPixels(pTotal As Double) As Double
            If Type = UnitType.Percentage Then Return pTotal * Value / 100
            Return Value
        End Function

        Public Overrides Function ToString() As String
            Return Value.ToString(Globalization.CultureInfo.InvariantCulture) & If(Type = UnitType.Percentage, "%", "px")
        End Function
    End Structure

    Public Enum AlignedPositions
        None = 0
        Center
        Top
        Bottom
        Left
        Right
        TopLeft
        TopRight
        BottomLeft
        BottomRight
    End Enum

    Public Enum LabelLocation
        OutsidePlotArea = 0
        InsidePlotArea = 1
    End Enum

    Public Enum FillType
        Solid = 0
        Gradient
        Hatch
        Image
    End Enum

    Public Enum CornerType
        Square = 0
        Rounded = 1
    End Enum

    Public Enum ChartAxisLayoutMode
        Normal = 0
        Inside = 1
        Between = 2
    End Enum

    ''' <summary>Space around the four sides of an element.</summary>
    Public Class ChartSpacing
        Public Property Top As Unit
        Public Property Bottom As Unit
        Public Property Left As Unit
        Public Property Right As Unit
    End Class

    Public Class ChartMargins
        Inherits ChartSpacing
    End Class

    Public Class ChartPaddings
        Inherits ChartSpacing
    End Class

    Public Class ChartPaddingsTitle
        Inherits ChartPaddings
    End Class

    Public Class ChartPaddingsLegend
        Inherits ChartPaddings
    End Class

    Public Class Corners
        Public Property TopLeft As CornerType
        Public Property TopRight As CornerType
        Public Property BottomLeft As CornerType
        Public Property BottomRight As CornerType
        Public Property RoundSize As Integer
    End Class

    Public Class Dimensions
        Public Property Margins As ChartMargins = New ChartMargins()
        Public Property Paddings As ChartPaddings = New ChartPaddings()
        Public Property Width As Unit
        Public Property Height As Unit
    End Class

    Public Class FillStyle
        Public Property FillType As FillType
        Public Property MainColor As Color
        Public Property SecondColor As Color
        Public Property GammaCorrection As Boolean = True
    End Class

    Public Class LineStyle
        Public Property Color As Color = Color.Black
        Public Property Width As Single = 1
        Public Property Visible As Boolean = True
    End Class

    Public Class TextProperties
        Public Property Font As Font = Control.DefaultFont
        Public Property Color As Color = Color.Black
    End Class

    Public Class Position
        Public Property AlignedPosition As AlignedPositions
        Public Property Auto As Boolean = True
        Public Property X As Single
        Public Property Y As Single
    End Class

    ''' <summary>The look of one chart element; the nested looks are made when first asked for.</summary>
    Public Class ChartElementStyle
        Private pr_itemText, pr_itemMarker, pr_item, pr_text, pr_label As ChartElementStyle

        Public Property Visible As Boolean = True
        Public Property Dimensions As Dimensions = New Dimensions()
        Public Property Corners As Corners = New Corners()
        Public ReadOnly Property FillStyle As New FillStyle()
        Public ReadOnly Property Border As New LineStyle()
        Public ReadOnly Property Position As New Position()
        Public ReadOnly Property TextProperties As New TextProperties()
        Public ReadOnly Property MajorGridLines As New LineStyle()
        Public Property Location As LabelLocation
        Public Property SeriesPalette As String = ""

        Public ReadOnly Property ItemTextAppearance As ChartElementStyle
            Get
                If pr_itemText Is Nothing Then pr_itemText = New ChartElementStyle()
                Return pr_itemText
            End Get
        End Property

        Public ReadOnly Property ItemMarkerAppearance As ChartElementStyle
            Get
                If pr_itemMarker Is Nothing Then pr_itemMarker = New ChartElementStyle()
                Return pr_itemMarker
            End Get
        End Property

        Public ReadOnly Property ItemAppearance As ChartElementStyle
            Get
                If pr_item Is Nothing Then pr_item = New ChartElementStyle()
                Return pr_item
            End Get
        End Property

        Public ReadOnly Property TextAppearance As ChartElementStyle
            Get
                If pr_text Is Nothing Then pr_text = New ChartElementStyle()
                Return pr_text
            End Get
        End Property

        Public ReadOnly Property LabelAppearance As ChartElementStyle
            Get
                If pr_label Is Nothing Then pr_label = New ChartElementStyle()
                Return pr_label
            End Get
        End Property
    End Class

End Namespace

Namespace Telerik.Charting

    Public Enum ChartYAxisType
        Primary = 0
        Secondary = 1
    End Enum

    Public Class PaletteItem
        Public Property Name As String = ""
        Public Property MainColor As Color
        Public Property SecondColor As Color
    End Class

    Public Class Palette
        Public Property Name As String = ""
        Public ReadOnly Property Items As New PaletteItemCollection()
    End Class

    Public Class PaletteItemCollection
        Inherits List(Of PaletteItem)
    End Class

    Public Class PaletteCollection
        Inherits List(Of Palette)
    End Class

    ''' <summary>A text block of the chart (its text and look).</summary>
    Public Class ChartTextBlock
        Public Property Text As String = ""
        Public ReadOnly Property Appearance As New ChartElementStyle()
        Public Property Visible As Boolean
            Get
                Return Appearance.Visible
            End Get
            Set(value As Boolean)
                Appearance.Visible = value
            End Set
        End Property
    End Class

    Public Class ChartMarker
        Public ReadOnly Property Appearance As New ChartElementStyle()
        Public Property Visible As Boolean
    End Class

    ''' <summary>A labelled element: title, legend, axis label, empty-series message; Visible is its look's.</summary>
    Public Class ExtendedLabel
        Public ReadOnly Property Appearance As New ChartElementStyle()
        Public ReadOnly Property TextBlock As New ChartTextBlock()
        Public ReadOnly Property Marker As New ChartMarker()
        Public Property Visible As Boolean
            Get
                Return Appearance.Visible
            End Get
            Set(value As Boolean)
                Appearance.Visible = value
            End Set
        End Property
    End Class

    Public Class ChartTitle
        Inherits ExtendedLabel
    End Class

    ''' <summary>The legend: at the chart's right until told otherwise.</summary>
    Public Class ChartLegend
        Inherits ExtendedLabel
        Public Sub New()
            Appearance.Position.AlignedPosition = AlignedPositions.Right
        End Sub
    End Class

    Public Class ChartAxis
        Public ReadOnly Property Appearance As New ChartElementStyle()
        Public ReadOnly Property AxisLabel As New ExtendedLabel()
        Public Property MinValue As Double
        Public Property MaxValue As Double
        Public Property [Step] As Double
        Public Property AutoScale As Boolean = True
        Public Property Visible As Boolean = True
        Public Property LayoutMode As ChartAxisLayoutMode
        Public Property YAxisType As ChartYAxisType
    End Class

    Public Class ChartPlotArea
        Public ReadOnly Property Appearance As New ChartElementStyle()
        Public ReadOnly Property XAxis As New ChartAxis()
        Public ReadOnly Property YAxis As New ChartAxis()
        Public ReadOnly Property YAxis2 As New ChartAxis()
        Public ReadOnly Property EmptySeriesMessage As New ExtendedLabel()
        Public ReadOnly Property DataTable As New ExtendedLabel()
    End Class

End Namespace

Namespace Telerik.WinControls.UI

    Public Enum ChartPrintOptions
        NoDialogs = 0
        ShowPrinterSelectDialog = 1
        ShowPrintPreviewDialog = 2
    End Enum

    ''' <summary>Prints the chart as it shows on screen, fitted to the page.</summary>
    Public Class ChartPrinting
        Private ReadOnly pr_chart As RadChart

        Friend Sub New(pChart As RadChart)
            pr_chart = pChart
            AddHandler PrintDocument.PrintPage, AddressOf prs_PrintPage
        End Sub

        Public ReadOnly Property PrintDocument As New PrintDocument()

        Public Sub PrintChart(pOptions As ChartPrintOptions)
            If pOptions = ChartPrintOptions.ShowPrinterSelectDialog Then
                Using w_dialog As New PrintDialog()
                    w_dialog.Document = PrintDocument
                    If w_dialog.ShowDialog() <> DialogResult.OK Then Return
                End Using
            End If
            If pOptions = ChartPrintOptions.ShowPrintPreviewDialog Then
                Using w_preview As New PrintPreviewDialog()
                    w_preview.Document = PrintDocument
                    w_preview.ShowDialog()
                End Using
            Else
                PrintDocument.Print()
            End If
        End Sub

        Private Sub prs_PrintPage(sender As Object, e As PrintPageEventArgs)
            Dim w_size As Size = pr_chart.ClientSize
            If w_size.Width <= 0 OrElse w_size.Height <= 0 Then Return
            Using w_image As New Bitmap(w_size.Width, w_size.Height)
                pr_chart.DrawToBitmap(w_image, New Rectangle(Point.Empty, w_size))
                Dim w_bounds As Rectangle = e.MarginBounds
                Dim w_scale As Double = Math.Min(w_bounds.Width / w_size.Width, w_bounds.Height / w_size.Height)
                e.Graphics.DrawImage(w_image, w_bounds.X, w_bounds.Y, CSng(w_size.Width * w_scale), CSng(w_size.Height * w_scale))
            End Using
        End Sub
    End Class

    ''' <summary>A chart surface: holds the chart's appearance; the graphic drawn on it comes through Paint.</summary>
    Public Class RadChart
        Inherits Control
        Implements ISupportInitialize

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
            Printing = New ChartPrinting(Me)
        End Sub

        Public ReadOnly Property Appearance As New ChartElementStyle()
        Public ReadOnly Property ChartTitle As New ChartTitle()
        Public ReadOnly Property Legend As New ChartLegend()
        Public ReadOnly Property PlotArea As New ChartPlotArea()
        Public ReadOnly Property CustomPalettes As New PaletteCollection()
        Public ReadOnly Property Printing As ChartPrinting
        Public Property SeriesPalette As String = ""
        ''' <summary>
        ''' Skin is only held here and has no effect on drawing, while on Telerik's RadChart naming
        ''' a skin gives the chart that skin's look.
        ''' </summary>
        Public Property Skin As String = ""
        ''' <summary>
        ''' IntelligentLabelsEnabled is only held here, while on Telerik's RadChart it lets the
        ''' chart move item labels so that they do not overlap.
        ''' </summary>
        Public Property IntelligentLabelsEnabled As Boolean
        Public Property ThemeName As String = ""

        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
