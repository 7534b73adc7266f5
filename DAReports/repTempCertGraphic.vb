Imports TeltaVan.Devices.Data
Imports DA.Controls.Graphics


''' <summary>
''' Telerik report that draws one chart of the temperature readings for the certificate named by the
''' CertNumber parameter. SetPaths opens the database through daDAQDBSFunctions and wraps chtGraphic
''' in a daBaseGraphicXY. When the report renders, the NeedDataSource handler uses that connection
''' to read the certificate type and its point rows. It then builds a primary series plus sample
''' and/or bath series and sets the axis scales before redrawing. The handler relies on the
''' connection, the wrapper and the enabled flag that SetPaths leaves behind, so SetPaths must be
''' called first.
''' </summary>
Public Class repTempCertGraphic
    Inherits Telerik.Reporting.Report
    Friend WithEvents DetailSection1 As Telerik.Reporting.DetailSection
    ''' <summary>
    ''' Most drawing goes through pr_baseGraphic rather than this chart directly; only the left plot
    ''' margin is set on it in NeedDataSource.
    ''' </summary>
    Friend WithEvents chtGraphic As Telerik.Reporting.Chart

    ' Elementi protetti della classe
    Protected pr_enabled As Boolean
    ''' <summary>
    ''' Connection helper opened in SetPaths and queried for the certificate and its points on every
    ''' render.
    ''' </summary>
    Protected pr_dbFunctions As daDAQDBSFunctions
    ''' <summary>
    ''' Built over chtGraphic in SetPaths; every series, point, scale and title change in
    ''' NeedDataSource is made through it.
    ''' </summary>
    Protected pr_baseGraphic As daBaseGraphicXY
    Protected pr_dbPath As String
    ''' <summary>
    ''' Certificate type read from crt_tipo; it decides which reading series besides the primary one
    ''' are plotted.
    ''' </summary>
    Protected pr_tipo As String

    'NOTE: The following procedure is required by the telerik Reporting Designer
    'It can be modified using the telerik Reporting Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim analysis1 As Telerik.Reporting.Charting.Palette = New Telerik.Reporting.Charting.Palette
        Dim PaletteItem1 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem24 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem25 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem26 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem27 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem28 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem29 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem2 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem3 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem4 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem5 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem6 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem7 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem8 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem15 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem16 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem17 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem18 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem19 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem20 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem21 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem22 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim PaletteItem23 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem
        Dim ReportParameter1 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter
        Me.DetailSection1 = New Telerik.Reporting.DetailSection
        Me.chtGraphic = New Telerik.Reporting.Chart
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'DetailSection1
        '
        Me.DetailSection1.Height = Telerik.Reporting.Drawing.Unit.Cm(9.7469902038574219)
        Me.DetailSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.chtGraphic})
        Me.DetailSection1.Name = "DetailSection1"
        '
        'chtGraphic
        '
        Me.chtGraphic.BitmapResolution = 96.0!
        PaletteItem1.MainColor = System.Drawing.Color.Purple
        PaletteItem1.SecondColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        PaletteItem24.MainColor = System.Drawing.Color.Teal
        PaletteItem24.SecondColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        PaletteItem25.MainColor = System.Drawing.Color.Navy
        PaletteItem25.SecondColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        PaletteItem26.MainColor = System.Drawing.Color.Green
        PaletteItem26.SecondColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        PaletteItem27.MainColor = System.Drawing.Color.Olive
        PaletteItem27.SecondColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        PaletteItem28.MainColor = System.Drawing.Color.Cyan
        PaletteItem28.SecondColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        PaletteItem29.MainColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        PaletteItem29.SecondColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        PaletteItem2.MainColor = System.Drawing.Color.Fuchsia
        PaletteItem2.SecondColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        PaletteItem3.MainColor = System.Drawing.Color.Maroon
        PaletteItem3.SecondColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        PaletteItem4.MainColor = System.Drawing.Color.Blue
        PaletteItem4.SecondColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        PaletteItem5.MainColor = System.Drawing.Color.Lime
        PaletteItem5.SecondColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        PaletteItem6.MainColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        PaletteItem6.SecondColor = System.Drawing.Color.Black
        PaletteItem7.MainColor = System.Drawing.Color.Yellow
        PaletteItem7.SecondColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        PaletteItem8.MainColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        PaletteItem8.SecondColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        PaletteItem15.MainColor = System.Drawing.Color.Red
        PaletteItem15.SecondColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        PaletteItem16.MainColor = System.Drawing.Color.Silver
        PaletteItem16.SecondColor = System.Drawing.Color.Gray
        PaletteItem17.MainColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        PaletteItem17.SecondColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        PaletteItem18.MainColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        PaletteItem18.SecondColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        PaletteItem19.MainColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        PaletteItem19.SecondColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        PaletteItem20.MainColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        PaletteItem20.SecondColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        PaletteItem21.MainColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        PaletteItem21.SecondColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        PaletteItem22.MainColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        PaletteItem22.SecondColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        PaletteItem23.MainColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        PaletteItem23.SecondColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        analysis1.Items.AddRange(New Telerik.Reporting.Charting.PaletteItem() {PaletteItem1, PaletteItem24, PaletteItem25, PaletteItem26, PaletteItem27, PaletteItem28, PaletteItem29, PaletteItem2, PaletteItem3, PaletteItem4, PaletteItem5, PaletteItem6, PaletteItem7, PaletteItem8, PaletteItem15, PaletteItem16, PaletteItem17, PaletteItem18, PaletteItem19, PaletteItem20, PaletteItem21, PaletteItem22, PaletteItem23})
        analysis1.Name = "analysis"
        Me.chtGraphic.CustomPalettes.AddRange(New Telerik.Reporting.Charting.Palette() {analysis1})
        Me.chtGraphic.ImageFormat = System.Drawing.Imaging.ImageFormat.Emf
        Me.chtGraphic.IntelligentLabelsEnabled = True
        CType(Me.chtGraphic.Legend.Appearance, Telerik.Reporting.Charting.Styles.StyleLabel).FillStyle.MainColor = System.Drawing.Color.Transparent
        Me.chtGraphic.Name = "chtGraphic"
        Me.chtGraphic.PlotArea.Appearance.FillStyle.MainColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chtGraphic.PlotArea.Appearance.FillStyle.SecondColor = System.Drawing.Color.Silver
        Me.chtGraphic.PlotArea.Appearance.SeriesPalette = "analysis"
        Me.chtGraphic.PlotArea.EmptySeriesMessage.Appearance.Visible = True
        Me.chtGraphic.PlotArea.EmptySeriesMessage.Visible = True
        Me.chtGraphic.SeriesPalette = "analysis"
        Me.chtGraphic.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(15.173544883728027R), Telerik.Reporting.Drawing.Unit.Cm(9.6469898223876953R))
        '
        'repTempCertGraphic
        '
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.DetailSection1})
        Me.Name = "repTempCertGraphic"
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins.Bottom = Telerik.Reporting.Drawing.Unit.Cm(2.539682626724243R)
        Me.PageSettings.Margins.Left = Telerik.Reporting.Drawing.Unit.Cm(2.539682626724243R)
        Me.PageSettings.Margins.Right = Telerik.Reporting.Drawing.Unit.Cm(2.539682626724243R)
        Me.PageSettings.Margins.Top = Telerik.Reporting.Drawing.Unit.Cm(2.539682626724243R)
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        ReportParameter1.Name = "CertNumber"
        Me.ReportParameters.Add(ReportParameter1)
        Me.Style.BackgroundColor = System.Drawing.Color.White
        Me.Width = Telerik.Reporting.Drawing.Unit.Cm(15.173544883728027R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    '''''''''''''''''''''''''''''''
    'Procedura SetPaths
    '   - Setta i link ai vari file e inizializza dei parametri per la funzionalità della classe
    '''''''''''''''''''''''''''''''
    Public Sub SetPaths(ByVal pDBPath As String)
        'setto il path del database
        pr_dbPath = pDBPath

        ' With no DataSource set, Telerik raises NeedDataSource at render time, where the chart is
        ' filled.
        Me.Report.DataSource = Nothing
        ' Cleared before the open attempt, so a failed open on a repeated call disables drawing
        ' even if an earlier call succeeded.
        pr_enabled = False

        pr_baseGraphic = New daBaseGraphicXY(chtGraphic, "report")

        pr_dbFunctions = New daDAQDBSFunctions

        ' The report draws only if the database opens; otherwise pr_enabled stays False and
        ' NeedDataSource adds nothing.
        If pr_dbFunctions.OpenDB(pr_dbPath, "", "", "", "") Then
            pr_enabled = True
        End If

    End Sub

   
    ''' <summary>
    ''' SetPaths must be called before rendering, or pr_enabled stays False and nothing is plotted.
    ''' </summary>
    Sub New()

        ' La chiamata è richiesta da Progettazione Report.
        InitializeComponent()

    End Sub

    ''''''''''''''''''''''''''''''''''
    'Funzione NeedDataSource
    '''''''''''''''''''''''''''''''''
    Private Sub repTempCertGraphic_NeedDataSource(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.NeedDataSource

        ' Reset on every render so the previous certificate's type does not carry over.
        pr_tipo = ""

        If pr_enabled Then
            ' Parameter values are read from the processing instance passed as sender, not from
            ' this report definition.
            Dim r As Telerik.Reporting.Processing.Report = TryCast(sender, Telerik.Reporting.Processing.Report)

            Dim mycertNumber As String

            mycertNumber = r.Parameters("CertNumber").Value

            ' The certificate row is used only to set pr_tipo; a missing table, no rows or a null
            ' crt_tipo leaves it empty.
            Dim certDB As DataTable = pr_dbFunctions.GetCertification(mycertNumber)
            If (Not certDB Is Nothing) AndAlso certDB.Rows.Count > 0 AndAlso (Not IsDBNull(certDB.Rows(0)("crt_tipo"))) Then
                pr_tipo = certDB.Rows(0)("crt_tipo")
            End If


            ' Each row supplies up to three temperatures for one point: primary, sample and bath.
            ' Rows are plotted in the order the table returns them.
            Dim pointsDB As DataTable = pr_dbFunctions.GetCertificationPoints(mycertNumber)

            Dim pointX, pointTemperature As Decimal

            ' With no points, the chart is left untouched.
            If Not pointsDB Is Nothing AndAlso pointsDB.Rows.Count > 0 Then

                Dim sampleSeries As Object = Nothing
                Dim bathSeries As Object = Nothing
                Dim primarySeries As Object = Nothing

                ' Type "sampl" plots only sample readings and "bath" only bath readings. Any other
                ' value, including the empty default for a missing certificate or a null crt_tipo,
                ' plots both.
                If pr_tipo = "sampl" Then
                    sampleSeries = pr_baseGraphic.GetNewSeries(My.Resources.samplepoints)
                ElseIf pr_tipo = "bath" Then
                    bathSeries = pr_baseGraphic.GetNewSeries(My.Resources.bathpoints)
                Else
                    sampleSeries = pr_baseGraphic.GetNewSeries(My.Resources.samplepoints)
                    bathSeries = pr_baseGraphic.GetNewSeries(My.Resources.bathpoints)
                End If
                ' The primary series is created whatever the type is, so it is the one series
                ' present in every drawn chart.
                primarySeries = pr_baseGraphic.GetNewSeries(My.Resources.primarypoints)

                For index As Integer = 0 To pointsDB.Rows.Count - 1

                    ' X is the 1-based point position. For example, 3 rows plot at x = 1, 2, 3,
                    ' and the X scale of 0 to 4 leaves one step free on each side.
                    pointX = index + 1
                    ' The primary reading is plotted for every row; the sample and bath readings
                    ' are plotted only when their series exists.
                    pointTemperature = pointsDB.Rows(index)("pcr_tempprimario")
                    pr_baseGraphic.AddPoint(pointX, pointTemperature, primarySeries)

                    ' A series stays Nothing exactly when the type check above excluded it, so
                    ' this test carries the sampl/bath choice into the loop.
                    If Not sampleSeries Is Nothing Then
                        pointTemperature = pointsDB.Rows(index)("pcr_tempcampione")
                        pr_baseGraphic.AddPoint(pointX, pointTemperature, sampleSeries)
                    End If

                    If Not bathSeries Is Nothing Then
                        pointTemperature = pointsDB.Rows(index)("pcr_tempbagno")
                        pr_baseGraphic.AddPoint(pointX, pointTemperature, bathSeries)
                    End If

                Next

                ' Series are added only after all their points are filled, with primary first.
                pr_baseGraphic.AddSeries(primarySeries)

                If Not sampleSeries Is Nothing Then
                    pr_baseGraphic.AddSeries(sampleSeries)
                End If

                If Not bathSeries Is Nothing Then
                    pr_baseGraphic.AddSeries(bathSeries)
                End If

                'Cambio le impostazioni d'asse al grafico
                pr_baseGraphic.ChangeXScale(0, pointsDB.Rows.Count + 1, 1, My.Resources.points)
                ' The Y range is fixed at -1 to 11 °C whatever the readings are.
                pr_baseGraphic.ChangeYScale(-1, 11, 1, "°C")

                'modifico il margine di plot
                chtGraphic.PlotArea.Appearance.Dimensions.Margins.Left = New Telerik.Reporting.Charting.Styles.Unit("16%")
                ' The title is set to an empty string before the redraw, so no title text is
                ' shown.
                pr_baseGraphic.Title = ""

                'Aggiorno il grafico
                pr_baseGraphic.UpdateGraphic(True)

            End If
        End If

    End Sub


End Class
