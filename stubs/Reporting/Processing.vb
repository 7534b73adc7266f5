' Stand-in for the report library's processing side (namespace Telerik.Reporting.Processing): the
' processed report, sections and items the report code's NeedDataSource and ItemDataBound handlers get as
' sender, and ReportProcessor.RenderReport, which runs those handlers, binds "=Fields.x" expressions to the
' data rows, applies Format and conditional formatting, and writes the visible values in reading order as
' a plain text-only PDF or a simple sheet (see Output.vb). Own code written from the callers.
Imports Telerik.Reporting.Drawing

Namespace Telerik.Reporting.Processing

    ''' <summary>The data item an instance of a section is bound to.</summary>
    Public Interface IDataObject
        ReadOnly Property RawData As Object
        Default ReadOnly Property Item(ByVal pName As String) As Object
    End Interface

    Friend Class DataObject
        Implements IDataObject

        Private ReadOnly pr_raw As Object

        Public Sub New(ByVal pRaw As Object)
            pr_raw = pRaw
        End Sub

        Public ReadOnly Property RawData As Object Implements IDataObject.RawData
            Get
                Return pr_raw
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal pName As String) As Object Implements IDataObject.Item
            Get
                Return prf_GetField(pr_raw, pName)
            End Get
        End Property

        ''' <summary>A field of a row (DataRowView, DataRow) or a property of an object; Nothing when absent or null.</summary>
        Friend Shared Function prf_GetField(ByVal pRaw As Object, ByVal pName As String) As Object
            Dim v As Object = Nothing
            If pRaw Is Nothing Then Return Nothing
            If TypeOf pRaw Is DataRowView Then pRaw = DirectCast(pRaw, DataRowView).Row
            If TypeOf pRaw Is DataRow Then
                Dim r As DataRow = DirectCast(pRaw, DataRow)
                If r.Table.Columns.Contains(pName) Then v = r(pName)
            ElseIf TypeOf pRaw Is IDictionary Then
                Dim d As IDictionary = DirectCast(pRaw, IDictionary)
                If d.Contains(pName) Then v = d(pName)
            Else
                Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase
                Dim p As Reflection.PropertyInfo = pRaw.GetType().GetProperty(pName, flags)
                If p IsNot Nothing AndAlso p.GetIndexParameters().Length = 0 Then
                    v = p.GetValue(pRaw, Nothing)
                Else
                    Dim f As Reflection.FieldInfo = pRaw.GetType().GetField(pName, flags)
                    If f IsNot Nothing Then v = f.GetValue(pRaw)
                End If
            End If
            If TypeOf v Is DBNull Then Return Nothing
            Return v
        End Function
    End Class

    ''' <summary>The processed children of an element.</summary>
    Public Class ElementCollection
        Inherits System.Collections.ObjectModel.Collection(Of ReportItemBase)

        ''' <summary>The elements of that name (case ignored), among the children or, with pRecursive, below them.</summary>
        Public Function Find(ByVal pName As String, ByVal pRecursive As Boolean) As ReportItemBase()
            Dim found As New List(Of ReportItemBase)
            prs_Find(Me, pName, pRecursive, found)
            Return found.ToArray()
        End Function

        Private Shared Sub prs_Find(ByVal pItems As ElementCollection, ByVal pName As String, ByVal pRecursive As Boolean, ByVal pFound As List(Of ReportItemBase))
            For Each i As ReportItemBase In pItems
                If String.Equals(i.Name, pName, StringComparison.OrdinalIgnoreCase) Then pFound.Add(i)
                If pRecursive Then prs_Find(i.ChildElements, pName, True, pFound)
            Next
        End Sub
    End Class

    Public MustInherit Class ReportItemBase
        Public Property Name As String = ""
        Public Property Visible As Boolean = True
        Public ReadOnly Property Style As New Style()
        Public ReadOnly Property ChildElements As New ElementCollection()
        Public Property DataObject As IDataObject
        Public Property Parent As ReportItemBase
        Public Property Report As Report
        Friend pr_definition As Telerik.Reporting.ReportItemBase

        Public ReadOnly Property ItemDefinition As Telerik.Reporting.ReportItemBase
            Get
                Return pr_definition
            End Get
        End Property
    End Class

    Public MustInherit Class ReportItem
        Inherits ReportItemBase
        Friend pr_location As PointU
    End Class

    Public Class TextBox
        Inherits ReportItem
        Public Property Value As Object
        Public Property Format As String = ""

        ''' <summary>The value as shown: Format applied in the report's culture.</summary>
        Public ReadOnly Property Text As String
            Get
                Return ReportRenderer.prf_FormatValue(Value, Format, If(Report IsNot Nothing, Report.pr_culture, Nothing))
            End Get
        End Property
    End Class

    Public Class PictureBox
        Inherits ReportItem
        Public Property Value As Object
    End Class

    Public Class Shape
        Inherits ReportItem
    End Class

    Public Class Panel
        Inherits ReportItem
    End Class

    Public Class SubReport
        Inherits ReportItem
        Friend pr_lines As New List(Of String())
    End Class

    Public Class Chart
        Inherits ReportItem
        Friend pr_lines As New List(Of String)
    End Class

    Public MustInherit Class ReportSectionBase
        Inherits ReportItemBase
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

    ''' <summary>A parameter's value during processing.</summary>
    Public Class ParameterValue
        Public Sub New(ByVal pValue As Object)
            Value = pValue
        End Sub
        Public Property Value As Object
        Public Property Label As Object
    End Class

    ''' <summary>The report being processed: its parameters' values and the data source the handlers set.</summary>
    Public Class Report
        Inherits ReportItemBase
        Public ReadOnly Property Parameters As New Dictionary(Of String, ParameterValue)(StringComparer.OrdinalIgnoreCase)
        Public Property DataSource As Object
        Friend pr_culture As Globalization.CultureInfo
    End Class

    Public Class RenderingResult
        Public Property DocumentBytes As Byte()
        Public Property MimeType As String = ""
        Public Property Extension As String = ""
        Public Property DocumentName As String = ""
        Public Property Errors As Exception() = New Exception() {}
    End Class

    Public Class ReportProcessor
        ''' <summary>Renders the report of the source: "PDF" gives a text-only PDF, "XLS" (or "Excel") a
        ''' simple sheet, anything else plain text.</summary>
        Public Function RenderReport(ByVal pFormat As String, ByVal pReportSource As ReportSource, ByVal pDeviceInfo As Hashtable) As RenderingResult
            ' The device info argument is never read, and each format gets only the text values in
            ' reading order. The library's renderers lay out the whole report, with positions,
            ' fonts, images and shapes, and they take rendering settings from the device info.
            Dim lines As List(Of String()) = ReportRenderer.prf_RenderSource(pReportSource)
            Dim result As New RenderingResult()
            Dim docName As String = ""
            Dim irs As InstanceReportSource = TryCast(pReportSource, InstanceReportSource)
            If irs IsNot Nothing AndAlso irs.ReportDocument IsNot Nothing Then docName = irs.ReportDocument.Name
            result.DocumentName = docName
            Select Case UCase(pFormat)
                Case "PDF"
                    result.DocumentBytes = PlainDocumentWriter.prf_Pdf(lines, docName)
                    result.MimeType = "application/pdf"
                    result.Extension = "pdf"
                Case "XLS", "EXCEL"
                    result.DocumentBytes = PlainDocumentWriter.prf_Xls(lines)
                    result.MimeType = "application/vnd.ms-excel"
                    result.Extension = "xls"
                Case Else
                    result.DocumentBytes = Text.Encoding.UTF8.GetBytes(PlainDocumentWriter.prf_Text(lines))
                    result.MimeType = "text/plain"
                    result.Extension = "txt"
            End Select
            Return result
        End Function
    End Class

    ''' <summary>Runs a report definition and collects the visible values, line by line.</summary>
    Friend Class ReportRenderer

        Private Const PR_ROW_TOLERANCE_CM As Double = 0.25

        ''' <summary>One rendered piece of a section: a cell at a place, or lines (sub-report, chart).</summary>
        Private Class prBlock
            Public Y As Double
            Public X As Double
            Public Cell As String
            Public Lines As List(Of String())
        End Class

        Friend Shared Function prf_RenderSource(ByVal pSource As ReportSource) As List(Of String())
            Dim lines As New List(Of String())
            Dim irs As InstanceReportSource = TryCast(pSource, InstanceReportSource)
            If irs Is Nothing OrElse irs.ReportDocument Is Nothing Then Return lines
            prs_Render(irs.ReportDocument, irs.Parameters, Nothing, Nothing, lines)
            Return lines
        End Function

        ''' <summary>Processes one report: parameters, NeedDataSource, sections for each row.</summary>
        Private Shared Sub prs_Render(ByVal pDef As Telerik.Reporting.Report, ByVal pParams As IEnumerable(Of Parameter), ByVal pParentData As IDataObject, ByVal pParentReport As Report, ByVal pLines As List(Of String()))
            Dim proc As New Report()
            proc.pr_definition = pDef
            proc.Name = pDef.Name
            proc.Report = proc
            proc.pr_culture = If(pDef.Culture, Globalization.CultureInfo.CurrentCulture)

            For Each rp As ReportParameter In pDef.ReportParameters
                proc.Parameters(rp.Name) = New ParameterValue(prf_ConvertParameter(rp, rp.Value))
            Next
            If pParams IsNot Nothing Then
                For Each p As Parameter In pParams
                    Dim v As Object = p.Value
                    If TypeOf v Is String AndAlso CStr(v).StartsWith("=") Then
                        v = ExpressionEvaluator.prf_Evaluate(CStr(v), pParentData, pParentReport)
                    End If
                    If pDef.ReportParameters.Contains(p.Name) Then
                        v = prf_ConvertParameter(pDef.ReportParameters(p.Name), v)
                    End If
                    proc.Parameters(p.Name) = New ParameterValue(v)
                Next
            End If

            If pDef.DataSource Is Nothing Then
                Try
                    pDef.prs_RaiseNeedDataSource(proc)
                Catch ex As Exception
                    ' As the library does, a failing report shows the error in its place.
                    pLines.Add(New String() {prf_ErrorText(pDef.Name, ex)})
                    Return
                End Try
            End If
            Dim data As Object = If(proc.DataSource, pDef.DataSource)

            Dim rows As List(Of IDataObject) = prf_Rows(data)
            If pDef.Filters.Count > 0 Then
                rows = rows.Where(Function(r) prf_FiltersPass(pDef.Filters, r, proc)).ToList()
            End If

            Dim pageHeader As Telerik.Reporting.ReportSectionBase = Nothing, pageFooter As Telerik.Reporting.ReportSectionBase = Nothing
            Dim reportHeader As Telerik.Reporting.ReportSectionBase = Nothing, reportFooter As Telerik.Reporting.ReportSectionBase = Nothing
            Dim detail As Telerik.Reporting.ReportSectionBase = Nothing
            For Each s As Telerik.Reporting.ReportItemBase In pDef.Items
                If TypeOf s Is Telerik.Reporting.PageHeaderSection Then pageHeader = DirectCast(s, Telerik.Reporting.ReportSectionBase)
                If TypeOf s Is Telerik.Reporting.PageFooterSection Then pageFooter = DirectCast(s, Telerik.Reporting.ReportSectionBase)
                If TypeOf s Is Telerik.Reporting.ReportHeaderSection Then reportHeader = DirectCast(s, Telerik.Reporting.ReportSectionBase)
                If TypeOf s Is Telerik.Reporting.ReportFooterSection Then reportFooter = DirectCast(s, Telerik.Reporting.ReportSectionBase)
                If TypeOf s Is Telerik.Reporting.DetailSection Then detail = DirectCast(s, Telerik.Reporting.ReportSectionBase)
            Next

            Dim first As IDataObject = If(rows.Count > 0, rows(0), New DataObject(Nothing))
            ' The page header renders once before everything and the page footer once after
            ' everything, with the first row as data. In the library these sections repeat on each
            ' page.
            prs_RenderSection(pageHeader, first, proc, pLines)
            prs_RenderSection(reportHeader, first, proc, pLines)
            prs_RenderGroups(pDef, 0, rows, detail, proc, pLines)
            prs_RenderSection(reportFooter, first, proc, pLines)
            prs_RenderSection(pageFooter, first, proc, pLines)
        End Sub

        ''' <summary>Groups level by level (a change of the grouping value starts a new group); the details last.</summary>
        Private Shared Sub prs_RenderGroups(ByVal pDef As Telerik.Reporting.Report, ByVal pLevel As Integer, ByVal pRows As List(Of IDataObject), ByVal pDetail As Telerik.Reporting.ReportSectionBase, ByVal pProc As Report, ByVal pLines As List(Of String()))
            If pLevel >= pDef.Groups.Count Then
                For Each r As IDataObject In pRows
                    prs_RenderSection(pDetail, r, pProc, pLines)
                Next
                Return
            End If
            Dim g As Group = pDef.Groups(pLevel)
            Dim rows As List(Of IDataObject) = pRows
            If g.Filters.Count > 0 Then rows = rows.Where(Function(r) prf_FiltersPass(g.Filters, r, pProc)).ToList()
            Dim runs As New List(Of List(Of IDataObject))
            Dim lastKey As String = Nothing
            For Each r As IDataObject In rows
                Dim key As String = ""
                For Each gr As Grouping In g.Groupings
                    If gr.Expression > "" Then key &= Convert.ToString(ExpressionEvaluator.prf_Evaluate(gr.Expression, r, pProc), Globalization.CultureInfo.InvariantCulture) & ChrW(1)
                Next
                If runs.Count = 0 OrElse key <> lastKey Then runs.Add(New List(Of IDataObject))
                runs(runs.Count - 1).Add(r)
                lastKey = key
            Next
            For Each run As List(Of IDataObject) In runs
                prs_RenderSection(g.GroupHeader, run(0), pProc, pLines)
                prs_RenderGroups(pDef, pLevel + 1, run, pDetail, pProc, pLines)
                prs_RenderSection(g.GroupFooter, run(run.Count - 1), pProc, pLines)
            Next
        End Sub

        ''' <summary>One instance of a section: binding, the section's handlers, then its visible values.</summary>
        Private Shared Sub prs_RenderSection(ByVal pSection As Telerik.Reporting.ReportSectionBase, ByVal pData As IDataObject, ByVal pProc As Report, ByVal pLines As List(Of String()))
            If pSection Is Nothing OrElse Not pSection.Visible Then Return
            Dim section As Processing.ReportSectionBase
            If TypeOf pSection Is Telerik.Reporting.DetailSection Then
                section = New DetailSection()
            ElseIf TypeOf pSection Is Telerik.Reporting.PageHeaderSection Then
                section = New PageHeaderSection()
            ElseIf TypeOf pSection Is Telerik.Reporting.PageFooterSection Then
                section = New PageFooterSection()
            ElseIf TypeOf pSection Is Telerik.Reporting.ReportHeaderSection Then
                section = New ReportHeaderSection()
            ElseIf TypeOf pSection Is Telerik.Reporting.ReportFooterSection Then
                section = New ReportFooterSection()
            ElseIf TypeOf pSection Is Telerik.Reporting.GroupHeaderSection Then
                section = New GroupHeaderSection()
            Else
                section = New GroupFooterSection()
            End If
            section.pr_definition = pSection
            section.Name = pSection.Name
            section.DataObject = pData
            section.Report = pProc
            section.Style.prs_CopyFrom(pSection.Style)

            Try
                pSection.prs_RaiseItemDataBinding(section)
                prs_BuildItems(pSection.Items, section, pData, pProc)
                pSection.prs_RaiseItemDataBound(section)
            Catch ex As Exception
                ' As the library does, a failing section shows the error in its place.
                pLines.Add(New String() {prf_ErrorText(pSection.Name, ex)})
                Return
            End Try

            If Not section.Visible Then Return
            Dim blocks As New List(Of prBlock)
            prs_CollectBlocks(section.ChildElements, 0, 0, blocks)
            prs_WriteBlocks(blocks, pLines)
        End Sub

        Private Shared Sub prs_BuildItems(ByVal pItems As Telerik.Reporting.ReportItemCollection, ByVal pParent As Processing.ReportItemBase, ByVal pData As IDataObject, ByVal pProc As Report)
            For Each d As Telerik.Reporting.ReportItemBase In pItems
                Dim p As Processing.ReportItem = Nothing
                If TypeOf d Is Telerik.Reporting.TextBox Then
                    Dim dt As Telerik.Reporting.TextBox = DirectCast(d, Telerik.Reporting.TextBox)
                    Dim t As New TextBox()
                    t.Report = pProc
                    t.Value = ExpressionEvaluator.prf_Evaluate(dt.Value, pData, pProc)
                    t.Format = dt.Format
                    p = t
                ElseIf TypeOf d Is Telerik.Reporting.PictureBox Then
                    Dim pb As New PictureBox()
                    pb.Value = DirectCast(d, Telerik.Reporting.PictureBox).Value
                    p = pb
                ElseIf TypeOf d Is Telerik.Reporting.Shape Then
                    p = New Shape()
                ElseIf TypeOf d Is Telerik.Reporting.Panel Then
                    p = New Panel()
                ElseIf TypeOf d Is Telerik.Reporting.SubReport Then
                    Dim sr As New SubReport()
                    Dim irs As InstanceReportSource = TryCast(DirectCast(d, Telerik.Reporting.SubReport).ReportSource, InstanceReportSource)
                    If d.Visible AndAlso irs IsNot Nothing AndAlso irs.ReportDocument IsNot Nothing AndAlso irs.ReportDocument.Visible Then
                        prs_Render(irs.ReportDocument, irs.Parameters, pData, pProc, sr.pr_lines)
                    End If
                    p = sr
                ElseIf TypeOf d Is Telerik.Reporting.Chart Then
                    Dim c As New Chart()
                    c.pr_lines = DirectCast(d, Telerik.Reporting.Chart).prf_TextLines(pProc.pr_culture)
                    p = c
                End If
                If p Is Nothing Then Continue For
                p.pr_definition = d
                p.Name = d.Name
                p.Report = pProc
                p.DataObject = pData
                p.Parent = pParent
                p.pr_location = DirectCast(d, Telerik.Reporting.ReportItem).Location
                p.Style.prs_CopyFrom(d.Style)
                p.Visible = d.Visible
                For Each rule As FormattingRule In d.ConditionalFormatting
                    If prf_FiltersPass(rule.Filters, pData, pProc) Then
                        prs_ApplyRule(rule.Style, p)
                        If rule.StopIfTrue Then Exit For
                    End If
                Next
                pParent.ChildElements.Add(p)
                If d.Items.Count > 0 Then prs_BuildItems(d.Items, p, pData, pProc)
            Next
        End Sub

        ''' <summary>A rule's style sets what it changes from the defaults.</summary>
        Private Shared Sub prs_ApplyRule(ByVal pRuleStyle As Style, ByVal pItem As Processing.ReportItemBase)
            ' A matching rule changes only the color, background, bold, italic and visibility
            ' here. The library applies every style property that the rule sets, such as borders
            ' and font size.
            If pRuleStyle.Color <> Color.Black Then pItem.Style.Color = pRuleStyle.Color
            If pRuleStyle.BackgroundColor <> Color.Transparent Then pItem.Style.BackgroundColor = pRuleStyle.BackgroundColor
            If pRuleStyle.Font.Bold Then pItem.Style.Font.Bold = True
            If pRuleStyle.Font.Italic Then pItem.Style.Font.Italic = True
            If Not pRuleStyle.Visible Then pItem.Visible = False
        End Sub

        Private Shared Sub prs_CollectBlocks(ByVal pItems As ElementCollection, ByVal pX As Double, ByVal pY As Double, ByVal pBlocks As List(Of prBlock))
            For Each e As Processing.ReportItemBase In pItems
                Dim i As Processing.ReportItem = TryCast(e, Processing.ReportItem)
                If i Is Nothing OrElse Not i.Visible OrElse Not i.Style.Visible Then Continue For
                Dim x As Double = pX + i.pr_location.X.ToCm()
                Dim y As Double = pY + i.pr_location.Y.ToCm()
                ' Only text boxes, sub-reports and charts produce output here. Picture boxes,
                ' shapes and a panel's own frame add nothing, and only a panel's children are
                ' collected. The library draws pictures, shapes and panel borders.
                If TypeOf i Is TextBox Then
                    Dim text As String = DirectCast(i, TextBox).Text
                    If text > "" Then pBlocks.Add(New prBlock With {.X = x, .Y = y, .Cell = text.Replace(vbCrLf, " ").Replace(vbLf, " ")})
                ElseIf TypeOf i Is SubReport Then
                    pBlocks.Add(New prBlock With {.X = x, .Y = y, .Lines = DirectCast(i, SubReport).pr_lines})
                ElseIf TypeOf i Is Chart Then
                    pBlocks.Add(New prBlock With {.X = x, .Y = y, .Lines = DirectCast(i, Chart).pr_lines.Select(Function(l) New String() {l}).ToList()})
                End If
                If i.ChildElements.Count > 0 Then prs_CollectBlocks(i.ChildElements, x, y, pBlocks)
            Next
        End Sub

        ''' <summary>Reading order: top to bottom, left to right; cells at about the same height share a line.</summary>
        Private Shared Sub prs_WriteBlocks(ByVal pBlocks As List(Of prBlock), ByVal pLines As List(Of String()))
            Dim ordered As List(Of prBlock) = pBlocks.OrderBy(Function(b) b.Y).ThenBy(Function(b) b.X).ToList()
            Dim current As New List(Of prBlock)
            Dim flush As Action = Sub()
                                      If current.Count > 0 Then
                                          pLines.Add(current.OrderBy(Function(b) b.X).Select(Function(b) b.Cell).ToArray())
                                          current.Clear()
                                      End If
                                  End Sub
            For Each b As prBlock In ordered
                If b.Lines IsNot Nothing Then
                    flush()
                    pLines.AddRange(b.Lines)
                Else
                    If current.Count > 0 AndAlso Math.Abs(b.Y - current(0).Y) > PR_ROW_TOLERANCE_CM Then flush()
                    current.Add(b)
                End If
            Next
            flush()
        End Sub

        Private Shared Function prf_ErrorText(ByVal pName As String, ByVal pError As Exception) As String
            Return "An error has occurred while processing " & pName & ": " & pError.Message
        End Function

        Private Shared Function prf_FiltersPass(ByVal pFilters As FilterCollection, ByVal pData As IDataObject, ByVal pProc As Report) As Boolean
            For Each f As Filter In pFilters
                Dim l As Object = ExpressionEvaluator.prf_Evaluate(f.Expression, pData, pProc)
                Dim r As Object = ExpressionEvaluator.prf_Evaluate(f.Value, pData, pProc)
                Dim c As Integer
                If Not ExpressionEvaluator.prf_TryCompare(l, r, c) Then Return False
                Select Case f.Operator
                    Case FilterOperator.Equal : If c <> 0 Then Return False
                    Case FilterOperator.NotEqual : If c = 0 Then Return False
                    Case FilterOperator.GreaterThan : If c <= 0 Then Return False
                    Case FilterOperator.GreaterOrEqual : If c < 0 Then Return False
                    Case FilterOperator.LessThan : If c >= 0 Then Return False
                    Case FilterOperator.LessOrEqual : If c > 0 Then Return False
                    ' An operator outside these six rejects every row in this stub. The library
                    ' also evaluates its other filter operators, such as Like and In.
                    Case Else : Return False
                End Select
            Next
            Return True
        End Function

        ''' <summary>The rows of a data source: a table's rows, a view's, a set's first table's, a list's items.</summary>
        Friend Shared Function prf_Rows(ByVal pData As Object) As List(Of IDataObject)
            Dim rows As New List(Of IDataObject)
            If pData Is Nothing Then
                ' With no data the sections print once.
                rows.Add(New DataObject(Nothing))
                Return rows
            End If
            If TypeOf pData Is DataSet Then
                Dim ds As DataSet = DirectCast(pData, DataSet)
                If ds.Tables.Count = 0 Then Return rows
                pData = ds.Tables(0)
            End If
            If TypeOf pData Is DataTable Then pData = DirectCast(pData, DataTable).DefaultView
            If TypeOf pData Is IListSource Then pData = DirectCast(pData, IListSource).GetList()
            If TypeOf pData Is IEnumerable AndAlso Not TypeOf pData Is String Then
                For Each o As Object In DirectCast(pData, IEnumerable)
                    rows.Add(New DataObject(o))
                Next
            Else
                rows.Add(New DataObject(pData))
            End If
            Return rows
        End Function

        ''' <summary>A parameter value in its declared type; a multi-value parameter becomes an Object().</summary>
        Friend Shared Function prf_ConvertParameter(ByVal pDef As ReportParameter, ByVal pValue As Object) As Object
            If pDef.MultiValue Then
                Dim values As New List(Of Object)
                If TypeOf pValue Is IEnumerable AndAlso Not TypeOf pValue Is String Then
                    For Each v As Object In DirectCast(pValue, IEnumerable)
                        values.Add(prf_ConvertOne(pDef.Type, v))
                    Next
                ElseIf pValue IsNot Nothing Then
                    values.Add(prf_ConvertOne(pDef.Type, pValue))
                End If
                Return values.ToArray()
            End If
            Return prf_ConvertOne(pDef.Type, pValue)
        End Function

        Private Shared Function prf_ConvertOne(ByVal pType As ReportParameterType, ByVal pValue As Object) As Object
            If pValue Is Nothing OrElse TypeOf pValue Is DBNull Then Return Nothing
            Try
                Select Case pType
                    Case ReportParameterType.Integer : Return CInt(pValue)
                    Case ReportParameterType.Float : Return CDbl(pValue)
                    Case ReportParameterType.Boolean : Return CBool(pValue)
                    Case ReportParameterType.DateTime : Return CDate(pValue)
                    Case Else : Return CStr(pValue)
                End Select
            Catch ex As Exception
                Return pValue
            End Try
        End Function

        Friend Shared Function prf_FormatValue(ByVal pValue As Object, ByVal pFormat As String, ByVal pCulture As Globalization.CultureInfo) As String
            If pValue Is Nothing OrElse TypeOf pValue Is DBNull Then Return ""
            Dim culture As Globalization.CultureInfo = If(pCulture, Globalization.CultureInfo.CurrentCulture)
            If pFormat > "" Then
                Try
                    Return String.Format(culture, pFormat, pValue)
                Catch ex As FormatException
                End Try
            End If
            Return Convert.ToString(pValue, culture)
        End Function
    End Class

End Namespace
