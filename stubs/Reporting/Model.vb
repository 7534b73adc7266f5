' Stand-in for the report library's report model (namespace Telerik.Reporting): the report definition
' the designers build (report, sections, text boxes, pictures, shapes, panels, sub-reports, charts,
' parameters, groups, filters, report sources), written from the callers. Processing.ReportProcessor
' renders it; the definition objects only hold what the designers and the report code set.
Imports Telerik.Reporting.Drawing

Namespace Telerik.Reporting

    Public Enum ReportParameterType
        [String]
        [Integer]
        Float
        [Boolean]
        DateTime
    End Enum

    Public Enum PageBreak
        None
        Before
        After
        BeforeAndAfter
    End Enum

    Public Enum FilterOperator
        Equal
        NotEqual
        GreaterThan
        GreaterOrEqual
        LessThan
        LessOrEqual
        [Like]
        NotLike
        [In]
        NotIn
        TopN
        BottomN
    End Enum

    Public Enum ShapeType
        Line
        Rectangle
        Ellipse
    End Enum

    ''' <summary>Base of every definition element: name, place, size, style, child items.</summary>
    Public MustInherit Class ReportItemBase
        Inherits System.ComponentModel.Component

        Private pr_items As ReportItemCollection
        Friend pr_parent As ReportItemBase

        Public Property Name As String = ""
        Public ReadOnly Property Style As New Style()
        Public Property StyleName As String = ""
        Public ReadOnly Property ConditionalFormatting As New FormattingRuleCollection()

        Public Property Visible As Boolean
            Get
                Return Style.Visible
            End Get
            Set(ByVal value As Boolean)
                Style.Visible = value
            End Set
        End Property

        Public ReadOnly Property Items As ReportItemCollection
            Get
                If pr_items Is Nothing Then pr_items = New ReportItemCollection(Me)
                Return pr_items
            End Get
        End Property

        Public ReadOnly Property Parent As ReportItemBase
            Get
                Return pr_parent
            End Get
        End Property

        ''' <summary>The report this element belongs to (itself for a report).</summary>
        Public ReadOnly Property Report As Report
            Get
                Dim e As ReportItemBase = Me
                While e IsNot Nothing
                    If TypeOf e Is Report Then Return DirectCast(e, Report)
                    e = e.pr_parent
                End While
                Return Nothing
            End Get
        End Property
    End Class

    Public Class ReportItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of ReportItemBase)
        Private ReadOnly pr_owner As ReportItemBase

        Friend Sub New(ByVal pOwner As ReportItemBase)
            pr_owner = pOwner
        End Sub

        Public Sub AddRange(ByVal pItems As IEnumerable(Of ReportItemBase))
            For Each i As ReportItemBase In pItems
                Add(i)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As ReportItemBase)
            item.pr_parent = pr_owner
            MyBase.InsertItem(index, item)
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal pName As String) As ReportItemBase
            Get
                For Each i As ReportItemBase In Me
                    If String.Equals(i.Name, pName, StringComparison.OrdinalIgnoreCase) Then Return i
                Next
                Return Nothing
            End Get
        End Property
    End Class

    ''' <summary>An item placed inside a section or panel.</summary>
    Public MustInherit Class ReportItem
        Inherits ReportItemBase
        Public Property Location As PointU
        Public Property Size As SizeU

        Public Property Width As Unit
            Get
                Return Size.Width
            End Get
            Set(ByVal value As Unit)
                Size = New SizeU(value, Size.Height)
            End Set
        End Property

        Public Property Height As Unit
            Get
                Return Size.Height
            End Get
            Set(ByVal value As Unit)
                Size = New SizeU(Size.Width, value)
            End Set
        End Property
    End Class

    Public Class TextBox
        Inherits ReportItem
        ''' <summary>A literal text or an expression starting with "=" (e.g. "=Fields.Description").</summary>
        Public Property Value As String = ""
        ''' <summary>A composite format such as "{0:N1}" applied to the bound value.</summary>
        Public Property Format As String = ""
        Public Property Multiline As Boolean = True
        Public Property TextWrap As Boolean = True
    End Class

    Public Class PictureBox
        Inherits ReportItem
        ''' <summary>An image, a path or an expression.</summary>
        Public Property Value As Object
        Public Property Sizing As ImageSizeMode = ImageSizeMode.AutoSize
        Public Property MimeType As String = ""
    End Class

    Public Class Shape
        Inherits ReportItem
        Public Property ShapeType As Shapes.ShapeBase
    End Class

    Public Class Panel
        Inherits ReportItem
    End Class

    Public Class SubReport
        Inherits ReportItem
        Public Property ReportSource As ReportSource
    End Class

    ''' <summary>Sections: a report holds them in Items in any order; the renderer orders them.</summary>
    Public MustInherit Class ReportSectionBase
        Inherits ReportItemBase
        Public Property Height As Unit
        Public Property PageBreak As PageBreak = PageBreak.None
        Public Property PrintOnEveryPage As Boolean

        ''' <summary>Raised for each processed instance of the section before its items are bound.</summary>
        Public Event ItemDataBinding As EventHandler
        ''' <summary>Raised for each processed instance of the section after its items are bound;
        ''' sender is the Processing section.</summary>
        Public Event ItemDataBound As EventHandler

        ''' <summary>
        ''' In this stub only sections carry ItemDataBinding and ItemDataBound. In the library every
        ''' report item, text boxes included, raises these events as it is bound.
        ''' </summary>
        Friend Sub prs_RaiseItemDataBinding(ByVal pSender As Object)
            RaiseEvent ItemDataBinding(pSender, EventArgs.Empty)
        End Sub

        Friend Sub prs_RaiseItemDataBound(ByVal pSender As Object)
            RaiseEvent ItemDataBound(pSender, EventArgs.Empty)
        End Sub
    End Class

    Public Class DetailSection
        Inherits ReportSectionBase
    End Class

    Public Class PageHeaderSection
        Inherits ReportSectionBase
    End Class

    Public Class PageFooterSection
        Inherits ReportSectionBase
    End Class

    Public Class ReportHeaderSection
        Inherits ReportSectionBase
    End Class

    Public Class ReportFooterSection
        Inherits ReportSectionBase
    End Class

    Public Class GroupHeaderSection
        Inherits ReportSectionBase
    End Class

    Public Class GroupFooterSection
        Inherits ReportSectionBase
    End Class

    Public Class Grouping
        Public Sub New()
        End Sub
        Public Sub New(ByVal pExpression As String)
            Expression = pExpression
        End Sub
        ''' <summary>The expression whose value changes start a new group; empty: one group.</summary>
        Public Property Expression As String = ""
    End Class

    Public Class GroupingCollection
        Inherits System.Collections.ObjectModel.Collection(Of Grouping)
        Public Sub AddRange(ByVal pItems As IEnumerable(Of Grouping))
            For Each i As Grouping In pItems
                Add(i)
            Next
        End Sub
    End Class

    Public Class Group
        Public Property Name As String = ""
        Public Property GroupHeader As GroupHeaderSection
        Public Property GroupFooter As GroupFooterSection
        Public ReadOnly Property Groupings As New GroupingCollection()
        Public ReadOnly Property Filters As New FilterCollection()
    End Class

    Public Class GroupCollection
        Inherits System.Collections.ObjectModel.Collection(Of Group)
        Public Sub AddRange(ByVal pItems As IEnumerable(Of Group))
            For Each i As Group In pItems
                Add(i)
            Next
        End Sub
    End Class

    Public Class Filter
        Public Sub New()
        End Sub
        Public Sub New(ByVal pExpression As String, ByVal pOperator As FilterOperator, ByVal pValue As String)
            Expression = pExpression
            [Operator] = pOperator
            Value = pValue
        End Sub
        Public Property Expression As String = ""
        Public Property [Operator] As FilterOperator
        Public Property Value As String = ""
    End Class

    Public Class FilterCollection
        Inherits System.Collections.ObjectModel.Collection(Of Filter)
        Public Sub AddRange(ByVal pItems As IEnumerable(Of Filter))
            For Each i As Filter In pItems
                Add(i)
            Next
        End Sub
    End Class

    ''' <summary>The values a parameter offers (a data source with display/value members).</summary>
    Public Class ParameterAvailableValues
        Public Property DataSource As Object
        Public Property DisplayMember As String = ""
        Public Property ValueMember As String = ""
    End Class

    Public Class ReportParameter
        Public Sub New()
        End Sub
        Public Sub New(ByVal pName As String, ByVal pType As ReportParameterType, ByVal pValue As Object)
            Name = pName
            Type = pType
            Value = pValue
        End Sub
        Public Property Name As String = ""
        Public Property Text As String = ""
        Public Property Type As ReportParameterType = ReportParameterType.String
        Public Property Value As Object
        Public Property Visible As Boolean
        Public Property MultiValue As Boolean
        Public Property AllowNull As Boolean
        Public Property AllowBlank As Boolean = True
        Public ReadOnly Property AvailableValues As New ParameterAvailableValues()
    End Class

    Public Class ReportParameterCollection
        Inherits System.Collections.ObjectModel.Collection(Of ReportParameter)

        Default Public Overloads ReadOnly Property Item(ByVal pName As String) As ReportParameter
            Get
                For Each p As ReportParameter In Me
                    If String.Equals(p.Name, pName, StringComparison.OrdinalIgnoreCase) Then Return p
                Next
                Throw New ArgumentException("Report parameter '" & pName & "' is not defined.")
            End Get
        End Property

        Public Function Contains(ByVal pName As String) As Boolean
            For Each p As ReportParameter In Me
                If String.Equals(p.Name, pName, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function
    End Class

    ''' <summary>A report definition: sections in Items, parameters, groups, data source, page settings.</summary>
    Public Class Report
        Inherits ReportItemBase
        Implements ISupportInitialize

        Public ReadOnly Property ReportParameters As New ReportParameterCollection()
        Public ReadOnly Property Groups As New GroupCollection()
        Public ReadOnly Property Filters As New FilterCollection()
        Public Property PageSettings As New PageSettings()
        Public Property Width As Unit
        Public Property Culture As Globalization.CultureInfo
        Public Property DataSource As Object
        Public Property DocumentName As String = ""

        ''' <summary>Raised at render time when DataSource is Nothing; sender is the Processing report.</summary>
        Public Event NeedDataSource As EventHandler

        Friend Sub prs_RaiseNeedDataSource(ByVal pSender As Object)
            RaiseEvent NeedDataSource(pSender, EventArgs.Empty)
        End Sub

        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class Parameter
        Public Sub New()
        End Sub
        Public Sub New(ByVal pName As String, ByVal pValue As Object)
            Name = pName
            Value = pValue
        End Sub
        Public Property Name As String = ""
        ''' <summary>A value, a list of values, or an expression ("=Fields.x") for a sub-report.</summary>
        Public Property Value As Object
    End Class

    Public Class ParameterCollection
        Inherits System.Collections.ObjectModel.Collection(Of Parameter)
        Default Public Overloads ReadOnly Property Item(ByVal pName As String) As Parameter
            Get
                For Each p As Parameter In Me
                    If String.Equals(p.Name, pName, StringComparison.OrdinalIgnoreCase) Then Return p
                Next
                Return Nothing
            End Get
        End Property
    End Class

    Public MustInherit Class ReportSource
        Public ReadOnly Property Parameters As New ParameterCollection()
    End Class

    ''' <summary>A report source that holds a report instance.</summary>
    Public Class InstanceReportSource
        Inherits ReportSource
        Public Property ReportDocument As Report
    End Class

End Namespace
