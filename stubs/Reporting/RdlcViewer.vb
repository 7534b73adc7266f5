' Stand-in for Microsoft's local-report viewer (namespace Microsoft.Reporting.WinForms): a UserControl
' holding a LocalReport whose data sources are rendered as plain rows of values (a heading line with the
' column names, then one line a row), as text on screen or as the same text-only PDF / simple sheet the
' report stand-in writes. A layout file named by ReportPath gives the data set, the text boxes' values
' (=Fields!x.Value) and the sub-reports of its data region; for each row and sub-report SubreportProcessing
' is raised and the data sources its handler adds are rendered below the row. Own code written from the caller (RfRDLCReports).
Imports Telerik.Reporting.Processing

Namespace Microsoft.Reporting.WinForms

    Public Enum ProcessingMode
        Local
        Remote
    End Enum

    Public Class ReportDataSource
        Public Sub New()
        End Sub
        Public Sub New(ByVal pName As String, ByVal pValue As Object)
            Name = pName
            Value = pValue
        End Sub
        Public Property Name As String = ""
        Public Property Value As Object
    End Class

    Public Class ReportDataSourceCollection
        Inherits System.Collections.ObjectModel.Collection(Of ReportDataSource)
    End Class

    Public Class ReportParameter
        Public Sub New()
        End Sub
        Public Sub New(ByVal pName As String, ByVal pValue As String)
            Name = pName
            Values.Add(pValue)
        End Sub
        Public Property Name As String = ""
        Public ReadOnly Property Values As New System.Collections.Specialized.StringCollection()
    End Class

    Public Class ReportParameterInfo
        Friend Sub New(ByVal pName As String, ByVal pValues As IList(Of String))
            Name = pName
            Values = pValues
        End Sub
        Public ReadOnly Property Name As String
        Public ReadOnly Property Values As IList(Of String)
    End Class

    Public Class ReportParameterInfoCollection
        Inherits System.Collections.ObjectModel.Collection(Of ReportParameterInfo)
        Default Public Overloads ReadOnly Property Item(ByVal pName As String) As ReportParameterInfo
            Get
                For Each p As ReportParameterInfo In Me
                    If String.Equals(p.Name, pName, StringComparison.OrdinalIgnoreCase) Then Return p
                Next
                Return Nothing
            End Get
        End Property
    End Class

    Public Class SubreportProcessingEventArgs
        Inherits EventArgs
        Friend Sub New(ByVal pReportPath As String, ByVal pParameters As ReportParameterInfoCollection)
            ReportPath = pReportPath
            Parameters = pParameters
        End Sub
        Public ReadOnly Property ReportPath As String
        Public ReadOnly Property Parameters As ReportParameterInfoCollection
        Public ReadOnly Property DataSources As New ReportDataSourceCollection()
    End Class

    Public Delegate Sub SubreportProcessingEventHandler(ByVal sender As Object, ByVal e As SubreportProcessingEventArgs)

    Public Class LocalReport
        Public Property ReportPath As String = ""
        ''' <summary>
        ''' Stored only, since nothing here loads images; in Microsoft's LocalReport this flag
        ''' decides whether the layout may load external images.
        ''' </summary>
        Public Property EnableExternalImages As Boolean
        Public ReadOnly Property DataSources As New ReportDataSourceCollection()

        Public Event SubreportProcessing As SubreportProcessingEventHandler

        ''' <summary>
        ''' Empty in this stub, where Microsoft's LocalReport.Refresh has the report processed
        ''' again; here every Render call reads the layout file and the data sources afresh anyway.
        ''' </summary>
        Public Sub Refresh()
        End Sub

        ''' <summary>"PDF" gives a text-only PDF, "Excel" a simple sheet, anything else text.</summary>
        Public Function Render(ByVal pFormat As String) As Byte()
            Dim lines As List(Of String()) = prf_Lines()
            ' Any format other than PDF, Excel or XLS falls through to plain UTF-8 text here,
            ' while Microsoft's LocalReport raises an error for a format it has no renderer for.
            Select Case UCase(pFormat)
                Case "PDF" : Return PlainDocumentWriter.prf_Pdf(lines, IO.Path.GetFileNameWithoutExtension(ReportPath))
                Case "EXCEL", "XLS" : Return PlainDocumentWriter.prf_Xls(lines)
                Case Else : Return System.Text.Encoding.UTF8.GetBytes(PlainDocumentWriter.prf_Text(lines))
            End Select
        End Function

        ''' <summary>A layout item of the data region: a text box's value, or a sub-report with its parameters.</summary>
        Private Class prLayoutItem
            Public Value As String
            Public SubreportName As String
            Public Parameters As New List(Of KeyValuePair(Of String, String))
        End Class

        ''' <summary>The layout's first data region: its data set name and, in order, its text boxes and sub-reports.</summary>
        Private Function prf_Layout(ByRef pDataSetName As String) As List(Of prLayoutItem)
            Dim items As New List(Of prLayoutItem)
            pDataSetName = ""
            If ReportPath = "" OrElse Not IO.File.Exists(ReportPath) Then Return items
            Dim doc As XDocument = XDocument.Load(ReportPath)
            ' Only this first element that carries a DataSetName child (and is not a DataSet) is
            ' rendered, whereas Microsoft's processor renders every data region and the rest of
            ' the layout.
            Dim region As XElement = doc.Descendants().FirstOrDefault(Function(e) e.Name.LocalName <> "DataSet" AndAlso e.Elements().Any(Function(c) c.Name.LocalName = "DataSetName"))
            If region Is Nothing Then Return items
            pDataSetName = region.Elements().First(Function(c) c.Name.LocalName = "DataSetName").Value.Trim()
            For Each e As XElement In region.Descendants()
                If e.Name.LocalName = "Textbox" Then
                    Dim v As XElement = e.Descendants().FirstOrDefault(Function(c) c.Name.LocalName = "Value")
                    If v IsNot Nothing Then items.Add(New prLayoutItem With {.Value = v.Value})
                ElseIf e.Name.LocalName = "Subreport" Then
                    Dim nameEl As XElement = e.Elements().FirstOrDefault(Function(c) c.Name.LocalName = "ReportName")
                    If nameEl Is Nothing Then Continue For
                    Dim sr As New prLayoutItem With {.SubreportName = nameEl.Value.Trim()}
                    For Each p As XElement In e.Descendants().Where(Function(c) c.Name.LocalName = "Parameter")
                        Dim valueEl As XElement = p.Elements().FirstOrDefault(Function(c) c.Name.LocalName = "Value")
                        sr.Parameters.Add(New KeyValuePair(Of String, String)(CStr(p.Attribute("Name")), If(valueEl Is Nothing, "", valueEl.Value)))
                    Next
                    items.Add(sr)
                End If
            Next
            Return items
        End Function

        ''' <summary>"=Fields!x.Value" is the row's field; another text is itself.</summary>
        Private Shared Function prf_Value(ByVal pExpression As String, ByVal pRow As IDataObject) As Object
            ' Only a bare field reference is evaluated; any other expression, such as
            ' "=Sum(Fields!Qty.Value)", fails the pattern and is shown as written, unlike
            ' Microsoft's processor, which evaluates it.
            Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(pExpression, "^=\s*Fields!(\w+)\.Value\s*$")
            If m.Success Then Return pRow(m.Groups(1).Value)
            Return pExpression
        End Function

        ''' <summary>With a layout: for each row of its data set the text box values on a line, then the
        ''' data sources each sub-report's SubreportProcessing handler gives. Without: every data source as a table.</summary>
        Private Function prf_Lines() As List(Of String())
            Dim lines As New List(Of String())
            Dim dataSetName As String = ""
            Dim layout As List(Of prLayoutItem) = prf_Layout(dataSetName)
            Dim main As ReportDataSource = DataSources.FirstOrDefault(Function(d) d.Name = dataSetName)
            If main Is Nothing Then
                For Each ds As ReportDataSource In DataSources
                    prs_AddSource(ds, lines)
                Next
                Return lines
            End If
            For Each r As IDataObject In ReportRenderer.prf_Rows(main.Value)
                Dim cells As New List(Of String)
                For Each item As prLayoutItem In layout
                    If item.SubreportName Is Nothing Then
                        Dim text As String = prf_Text(prf_Value(item.Value, r))
                        If text > "" Then cells.Add(text)
                        Continue For
                    End If
                    If cells.Count > 0 Then
                        lines.Add(cells.ToArray())
                        cells = New List(Of String)
                    End If
                    Dim infos As New ReportParameterInfoCollection()
                    For Each p As KeyValuePair(Of String, String) In item.Parameters
                        infos.Add(New ReportParameterInfo(p.Key, New List(Of String) From {prf_Text(prf_Value(p.Value, r))}))
                    Next
                    Dim e As New SubreportProcessingEventArgs(item.SubreportName, infos)
                    Try
                        RaiseEvent SubreportProcessing(Me, e)
                    Catch ex As Exception
                        ' As the viewer does, a failing sub-report shows a message in its place.
                        lines.Add(New String() {item.SubreportName & ": " & ex.Message})
                        Continue For
                    End Try
                    For Each ds As ReportDataSource In e.DataSources
                        prs_AddSource(ds, lines)
                    Next
                Next
                If cells.Count > 0 Then lines.Add(cells.ToArray())
            Next
            Return lines
        End Function

        Private Shared Function prf_Text(ByVal pValue As Object) As String
            If pValue Is Nothing OrElse TypeOf pValue Is DBNull Then Return ""
            Return Convert.ToString(pValue, Globalization.CultureInfo.CurrentCulture)
        End Function

        Private Shared Function prf_Columns(ByVal pValue As Object, ByVal pRows As List(Of IDataObject)) As List(Of String)
            Dim table As DataTable = TryCast(pValue, DataTable)
            If table Is Nothing AndAlso TypeOf pValue Is DataView Then table = DirectCast(pValue, DataView).Table
            If table IsNot Nothing Then Return table.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).ToList()
            Dim first As Object = pRows.Select(Function(r) r.RawData).FirstOrDefault(Function(o) o IsNot Nothing)
            If first Is Nothing Then Return New List(Of String)
            Return first.GetType().GetProperties().Where(Function(p) p.GetIndexParameters().Length = 0).Select(Function(p) p.Name).ToList()
        End Function

        Private Shared Sub prs_AddSource(ByVal pSource As ReportDataSource, ByVal pLines As List(Of String()))
            If pSource.Value Is Nothing Then Return
            Dim rows As List(Of IDataObject) = ReportRenderer.prf_Rows(pSource.Value)
            Dim columns As List(Of String) = prf_Columns(pSource.Value, rows)
            If columns.Count = 0 Then Return
            pLines.Add(New String() {pSource.Name})
            pLines.Add(columns.ToArray())
            For Each r As IDataObject In rows
                pLines.Add(columns.Select(Function(c) prf_Text(r(c))).ToArray())
            Next
        End Sub
    End Class

    Public Class ReportViewer
        Inherits UserControl

        Private ReadOnly pr_text As New System.Windows.Forms.TextBox()
        Private pr_localReport As New LocalReport()

        Public Sub New()
            pr_text.Multiline = True
            pr_text.ReadOnly = True
            pr_text.WordWrap = False
            pr_text.ScrollBars = ScrollBars.Both
            pr_text.Dock = DockStyle.Fill
            pr_text.Font = New System.Drawing.Font(FontFamily.GenericMonospace, 9)
            pr_text.BackColor = Color.White
            Controls.Add(pr_text)
        End Sub

        ''' <summary>
        ''' Defaults to Local here, where Microsoft's ReportViewer defaults to Remote; setting
        ''' Remote changes nothing, because rendering always goes through the LocalReport.
        ''' </summary>
        Public Property ProcessingMode As ProcessingMode = ProcessingMode.Local

        Public ReadOnly Property LocalReport As LocalReport
            Get
                Return pr_localReport
            End Get
        End Property

        ''' <summary>A new empty local report (handlers and data sources of the old one are dropped).</summary>
        Public Sub Reset()
            pr_localReport = New LocalReport()
            pr_text.Text = ""
        End Sub

        Public Sub RefreshReport()
            pr_text.Text = System.Text.Encoding.UTF8.GetString(pr_localReport.Render("TEXT"))
            pr_text.Select(0, 0)
        End Sub

        ''' <summary>
        ''' Not a member of Microsoft's ReportViewer; it returns the rendered text the stub shows in
        ''' its text box.
        ''' </summary>
        Public ReadOnly Property DisplayedText As String
            Get
                Return pr_text.Text
            End Get
        End Property
    End Class

End Namespace
