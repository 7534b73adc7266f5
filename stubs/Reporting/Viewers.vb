' Stand-in for the report library's WinForms viewer (namespace Telerik.ReportViewer.WinForms): a
' UserControl that renders its ReportSource through Processing.ReportProcessor's renderer and shows the
' rendered values as text, with PDF and Excel export buttons that raise the Export event first.
' Own code written from the callers (RfReports and the windows that fill it).
Imports Telerik.Reporting
Imports Telerik.Reporting.Processing

Namespace Telerik.ReportViewer.WinForms

    Public Class ExportEventArgs
        Inherits ComponentModel.CancelEventArgs
        Public Sub New(ByVal pRenderingExtension As String)
            RenderingExtension = pRenderingExtension
        End Sub
        ''' <summary>"PDF" or "Excel".</summary>
        Public ReadOnly Property RenderingExtension As String
    End Class

    Public Delegate Sub ExportEventHandler(ByVal sender As Object, ByVal args As ExportEventArgs)

    Public Class ReportViewer
        Inherits UserControl

        Private ReadOnly pr_toolStrip As New ToolStrip()
        Private ReadOnly pr_text As New System.Windows.Forms.TextBox()
        Private pr_reportSource As ReportSource

        Public Event Export As ExportEventHandler

        Public Sub New()
            pr_text.Multiline = True
            pr_text.ReadOnly = True
            pr_text.WordWrap = False
            pr_text.ScrollBars = ScrollBars.Both
            pr_text.Dock = DockStyle.Fill
            pr_text.Font = New System.Drawing.Font(FontFamily.GenericMonospace, 9)
            pr_text.BackColor = Color.White
            pr_toolStrip.Dock = DockStyle.Top
            pr_toolStrip.Items.Add(New ToolStripButton("Refresh", Nothing, Sub(s, e) RefreshReport()))
            pr_toolStrip.Items.Add(New ToolStripButton("PDF", Nothing, Sub(s, e) prs_Export("PDF")))
            pr_toolStrip.Items.Add(New ToolStripButton("Excel", Nothing, Sub(s, e) prs_Export("Excel")))
            Controls.Add(pr_text)
            Controls.Add(pr_toolStrip)
        End Sub

        Public Property ReportSource As ReportSource
            Get
                Return pr_reportSource
            End Get
            Set(ByVal value As ReportSource)
                pr_reportSource = value
            End Set
        End Property

        ''' <summary>The report document of the source.</summary>
        Public ReadOnly Property Report As Telerik.Reporting.Report
            Get
                Dim irs As InstanceReportSource = TryCast(pr_reportSource, InstanceReportSource)
                If irs Is Nothing Then Return Nothing
                Return irs.ReportDocument
            End Get
        End Property

        ''' <summary>The text shown (the rendered values, one line each).</summary>
        Public ReadOnly Property DisplayedText As String
            Get
                Return pr_text.Text
            End Get
        End Property

        ''' <summary>Renders the source again and shows its values.</summary>
        Public Sub RefreshReport()
            If pr_reportSource Is Nothing Then
                pr_text.Text = ""
                Return
            End If
            Dim lines As List(Of String()) = ReportRenderer.prf_RenderSource(pr_reportSource)
            pr_text.Text = PlainDocumentWriter.prf_Text(lines)
            pr_text.Select(0, 0)
        End Sub

        Private Sub prs_Export(ByVal pExtension As String)
            Dim args As New ExportEventArgs(pExtension)
            RaiseEvent Export(Me, args)
            If args.Cancel OrElse pr_reportSource Is Nothing Then Return
            Dim result As RenderingResult = New ReportProcessor().RenderReport(pExtension, pr_reportSource, Nothing)
            Using dlg As New SaveFileDialog()
                dlg.Filter = If(result.Extension = "pdf", "PDF (*.pdf)|*.pdf", "Excel (*.xls)|*.xls")
                dlg.FileName = If(result.DocumentName > "", result.DocumentName, "report") & "." & result.Extension
                If dlg.ShowDialog(Me) = DialogResult.OK Then IO.File.WriteAllBytes(dlg.FileName, result.DocumentBytes)
            End Using
        End Sub
    End Class

End Namespace
