' Stand-in for the report library's drawing types (namespace Telerik.Reporting.Drawing): units, points,
' sizes, styles, page settings and formatting rules as plain value holders, written from the report
' designers that set them. The renderer reads Style.Visible and the formatting rules.
Namespace Telerik.Reporting.Drawing

    Public Enum UnitType
        Pixel
        Point
        Pica
        Inch
        Mm
        Cm
        Percent
        Em
        Ex
    End Enum

    ''' <summary>
    ''' Only holds a value and a type, unlike Telerik's Unit, which can also parse strings and add
    ''' and subtract lengths.
    ''' </summary>
    Public Structure Unit
        Private ReadOnly pr_value As Double
        Private ReadOnly pr_type As UnitType

        Public Sub New(ByVal pValue As Double, ByVal pType As UnitType)
            pr_value = pValue
            pr_type = pType
        End Sub

        Public Sub New(ByVal pValue As Double)
            Me.New(pValue, UnitType.Pixel)
        End Sub

        Public ReadOnly Property Value As Double
            Get
                Return pr_value
            End Get
        End Property

        Public ReadOnly Property Type As UnitType
            Get
                Return pr_type
            End Get
        End Property

        Public Shared Function Cm(ByVal pValue As Double) As Unit
            Return New Unit(pValue, UnitType.Cm)
        End Function

        Public Shared Function Mm(ByVal pValue As Double) As Unit
            Return New Unit(pValue, UnitType.Mm)
        End Function

        Public Shared Function Inch(ByVal pValue As Double) As Unit
            Return New Unit(pValue, UnitType.Inch)
        End Function

        Public Shared Function Point(ByVal pValue As Double) As Unit
            Return New Unit(pValue, UnitType.Point)
        End Function

        Public Shared Function Pixel(ByVal pValue As Double) As Unit
            Return New Unit(pValue, UnitType.Pixel)
        End Function

        ''' <summary>The length in centimetres (pixels at 96 dpi); used to lay items out in reading order.</summary>
        Public Function ToCm() As Double
            Select Case pr_type
                Case UnitType.Cm : Return pr_value
                Case UnitType.Mm : Return pr_value / 10
                Case UnitType.Inch : Return pr_value * 2.54
                Case UnitType.Point : Return pr_value * 2.54 / 72
                Case UnitType.Pica : Return pr_value * 2.54 / 6
                Case UnitType.Pixel : Return pr_value * 2.54 / 96
                Case Else : Return pr_value
            End Select
        End Function

        Public Overrides Function ToString() As String
            Return pr_value.ToString(Globalization.CultureInfo.InvariantCulture) & pr_type.ToString().ToLowerInvariant()
        End Function
    End Structure

    Public Structure PointU
        Public Sub New(ByVal pX As Unit, ByVal pY As Unit)
            X = pX
            Y = pY
        End Sub
        Public Property X As Unit
        Public Property Y As Unit
    End Structure

    Public Structure SizeU
        Public Sub New(ByVal pWidth As Unit, ByVal pHeight As Unit)
            Width = pWidth
            Height = pHeight
        End Sub
        Public Property Width As Unit
        Public Property Height As Unit
    End Structure

    Public Enum HorizontalAlign
        Left
        Center
        Right
        Justify
    End Enum

    Public Enum VerticalAlign
        Top
        Middle
        Bottom
    End Enum

    Public Enum ImageSizeMode
        AutoSize
        Center
        Normal
        ScaleProportional
        Stretch
    End Enum

    Public Class Font
        Public Property Name As String = "Arial"
        Public Property Size As Unit = Unit.Point(10)
        Public Property Bold As Boolean
        Public Property Italic As Boolean
        Public Property Underline As Boolean
        Public Property Strikeout As Boolean
    End Class

    ''' <summary>
    ''' Holds only colors, font, alignment and visibility, so prs_CopyFrom moves just these;
    ''' Telerik's Style also carries borders and padding, which this stub lacks.
    ''' </summary>
    Public Class Style
        Public Property BackgroundColor As Color = Color.Transparent
        Public Property Color As Color = Color.Black
        Public ReadOnly Property Font As New Font()
        Public Property TextAlign As HorizontalAlign = HorizontalAlign.Left
        Public Property VerticalAlign As VerticalAlign = VerticalAlign.Top
        Public Property Visible As Boolean = True

        ''' <summary>Copies the values a formatting rule or a processing item takes over.</summary>
        Friend Sub prs_CopyFrom(ByVal pStyle As Style)
            BackgroundColor = pStyle.BackgroundColor
            Color = pStyle.Color
            TextAlign = pStyle.TextAlign
            VerticalAlign = pStyle.VerticalAlign
            Visible = pStyle.Visible
            Font.Name = pStyle.Font.Name
            Font.Size = pStyle.Font.Size
            Font.Bold = pStyle.Font.Bold
            Font.Italic = pStyle.Font.Italic
            Font.Underline = pStyle.Font.Underline
            Font.Strikeout = pStyle.Font.Strikeout
        End Sub
    End Class

    Public Class MarginsU
        Public Property Left As Unit
        Public Property Right As Unit
        Public Property Top As Unit
        Public Property Bottom As Unit
    End Class

    Public Class PageSettings
        Public Sub New()
        End Sub

        ''' <summary>Takes margins (hundredths of an inch), orientation and paper from the printer's page settings.</summary>
        Public Sub New(ByVal pPageSettings As System.Drawing.Printing.PageSettings, ByVal pPrinterSettings As System.Drawing.Printing.PrinterSettings)
            If pPageSettings Is Nothing Then Return
            Try
                ' Under Mono reading the margins also needs an installed printer.
                Margins.Left = Unit.Inch(pPageSettings.Margins.Left / 100.0)
                Margins.Right = Unit.Inch(pPageSettings.Margins.Right / 100.0)
                Margins.Top = Unit.Inch(pPageSettings.Margins.Top / 100.0)
                Margins.Bottom = Unit.Inch(pPageSettings.Margins.Bottom / 100.0)
                Landscape = pPageSettings.Landscape
                If pPageSettings.PaperSize IsNot Nothing Then PaperKind = pPageSettings.PaperSize.Kind
            Catch ex As Exception
                ' No printer installed: the defaults stay.
            End Try
        End Sub

        Public Property Landscape As Boolean
        Public Property Margins As New MarginsU()
        Public Property PaperKind As System.Drawing.Printing.PaperKind = System.Drawing.Printing.PaperKind.A4
    End Class

    Public Class FormattingRule
        Public ReadOnly Property Filters As New FilterCollection()
        Public ReadOnly Property Style As New Style()
        Public Property StopIfTrue As Boolean
    End Class

    Public Class FormattingRuleCollection
        Inherits System.Collections.ObjectModel.Collection(Of FormattingRule)
        Public Sub AddRange(ByVal pRules As IEnumerable(Of FormattingRule))
            For Each r As FormattingRule In pRules
                Add(r)
            Next
        End Sub
    End Class

    Namespace Shapes
        Public Enum LineDirection
            EW
            NS
            NE
            NW
        End Enum

        ''' <summary>
        ''' Empty here; Telerik's shapes draw themselves, while this stub's LineShape only records
        ''' its direction.
        ''' </summary>
        Public Class ShapeBase
        End Class

        Public Class LineShape
            Inherits ShapeBase
            Public Sub New()
            End Sub
            Public Sub New(ByVal pDirection As LineDirection)
                Direction = pDirection
            End Sub
            Public Property Direction As LineDirection
        End Class
    End Namespace

End Namespace
