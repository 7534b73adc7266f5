' Keeps the projects form's grids, chart, pop-ups and user controls scaled to the window size. Two
' daResize objects hold baseline layouts. One is for the normal view, where the chart sits beside
' the samples grid. The other is for the graphic view, where the chart spans from the projects
' help label down to the bottom of the samples grid. The first non-minimized Resize event records
' both baselines, and every later Resize replays the one chosen by pr_panelType and then redraws
' the chart. The file also hides a grid column at construction and forwards mail requests as an
' event.
Imports System.ServiceModel
Imports TeltaVan.Presentation
Imports TeltaVan.Utilities
Imports DA.Controls.Public.SharedFunctions
Imports TeltaVan.Devices.Data
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports DA.Devices.CheckStabMonitor.Interface.Common

Partial Public Class rfProjects2
    Inherits Telerik.WinControls.UI.RadForm

#Region "Declarations"

    ''' <summary>
    ''' Holds 10 only until the constructor replaces it with the count from RabInfo.
    ''' </summary>
    Private pr_filterPointsCount As Integer = 10

#Region "Controls Definition"

#End Region

#Region "Variables"

    ''' <summary>
    ''' Chooses which baseline the Resize handler replays; it starts as the normal view.
    ''' </summary>
    Private pr_panelType As rfProjects2.PanelType = PanelType.NormalPanel
    ''' <summary>
    ''' False until the first handled Resize has captured both baselines; until then the daResize
    ''' fields have not been built by this code.
    ''' </summary>
    Private pr_resizeSet As Boolean = False
    ''' <summary>
    ''' Guards the Resize handler against re-entering while it is still moving controls.
    ''' </summary>
    Private pr_resizing As Boolean = False

#End Region

#End Region

    Public Sub New()
        InitializeComponent()
        ' The areadif column is shown only when the iss module is enabled.
        rgvAnalysis.Columns("areadif").IsVisible = RabInfo.IsModuleEnabled("iss")
        pr_filterPointsCount = RabInfo.GetFilterPointsCount()
    End Sub

#Region "Resize Forms"

#Region "PropertiesDefinition"

    ''' <summary>
    ''' Each scaled control is looked up in pr_resize by its Name, together with the current form
    ''' dimension and its current value. The samples grid is placed by hand: for a projects grid
    ''' with top 40 and height 300, its top is 343, and on an 800-high form its height is
    ''' 800-343-35=422. The chart then copies that top and height so it sits level with the samples
    ''' grid.
    ''' </summary>
    Private Sub prs_resizeNormal()


        labHelpAnalysis.Left = pr_resize.GetLeft(labHelpAnalysis.Name, Width, labHelpAnalysis.Left)

        rgvProjects.Height = pr_resize.GetHeight(rgvProjects.Name, Height, rgvProjects.Height)
        rgvProjects.Width = pr_resize.GetWidth(rgvProjects.Name, Width, rgvProjects.Width)

        rgvAnalysis.Left = pr_resize.GetLeft(rgvAnalysis.Name, Width, rgvAnalysis.Left)
        rgvAnalysis.Height = pr_resize.GetHeight(rgvAnalysis.Name, Height, rgvAnalysis.Height)
        rgvAnalysis.Width = pr_resize.GetWidth(rgvAnalysis.Name, Width, rgvAnalysis.Width)

        rgvAnalysisSamples.Top = rgvProjects.Top + rgvProjects.Height + 3
        rgvAnalysisSamples.Height = Height - rgvAnalysisSamples.Top - 35
        rgvAnalysisSamples.Width = pr_resize.GetWidth(rgvAnalysisSamples.Name, Width, rgvAnalysisSamples.Width)

        udgGrafico.Top = rgvAnalysisSamples.Top
        udgGrafico.Left = pr_resize.GetLeft(udgGrafico.Name, Width, udgGrafico.Left)
        udgGrafico.Height = rgvAnalysisSamples.Height
        udgGrafico.Width = pr_resize.GetWidth(udgGrafico.Name, Width, udgGrafico.Width)


        daqAlertMessage.Height = pr_resize.GetHeight(daqAlertMessage.Name, Height, daqAlertMessage.Height)
        daqAlertMessage.Width = pr_resize.GetWidth(daqAlertMessage.Name, Width, daqAlertMessage.Width)

        daqPopUpSetGraphic.Height = pr_resize.GetHeight(daqPopUpSetGraphic.Name, Height, daqPopUpSetGraphic.Height)
        daqPopUpSetGraphic.Width = pr_resize.GetWidth(daqPopUpSetGraphic.Name, Width, daqPopUpSetGraphic.Width)

        daqPopUpSetNote.Height = pr_resize.GetHeight(daqPopUpSetNote.Name, Height, daqPopUpSetNote.Height)
        daqPopUpSetNote.Width = pr_resize.GetWidth(daqPopUpSetNote.Name, Width, daqPopUpSetNote.Width)

        uctProject.Height = pr_resize.GetHeight(uctProject.Name, Height, uctProject.Height)
        uctProject.Width = pr_resize.GetWidth(uctProject.Name, Width, uctProject.Width)

        uctDescription.Height = pr_resize.GetHeight(uctDescription.Name, Height, uctDescription.Height)
        uctDescription.Width = pr_resize.GetWidth(uctDescription.Name, Width, uctDescription.Width)
    End Sub

    ''' <summary>
    ''' Differs from the normal layout only for the chart, which starts at the projects help label's
    ''' top and stretches to 35 pixels above the form's bottom edge.
    ''' </summary>
    Private Sub prs_resizeGraphic()


        labHelpAnalysis.Left = pr_resizeGraphic.GetLeft(labHelpAnalysis.Name, Width, labHelpAnalysis.Left)

        rgvProjects.Height = pr_resizeGraphic.GetHeight(rgvProjects.Name, Height, rgvProjects.Height)
        rgvProjects.Width = pr_resizeGraphic.GetWidth(rgvProjects.Name, Width, rgvProjects.Width)

        rgvAnalysis.Left = pr_resizeGraphic.GetLeft(rgvAnalysis.Name, Width, rgvAnalysis.Left)
        rgvAnalysis.Height = pr_resizeGraphic.GetHeight(rgvAnalysis.Name, Height, rgvAnalysis.Height)
        rgvAnalysis.Width = pr_resizeGraphic.GetWidth(rgvAnalysis.Name, Width, rgvAnalysis.Width)

        rgvAnalysisSamples.Top = rgvProjects.Top + rgvProjects.Height + 3
        rgvAnalysisSamples.Height = Height - rgvAnalysisSamples.Top - 35
        rgvAnalysisSamples.Width = pr_resizeGraphic.GetWidth(rgvAnalysisSamples.Name, Width, rgvAnalysisSamples.Width)

        udgGrafico.Top = labHelpProjects.Top
        udgGrafico.Left = pr_resizeGraphic.GetLeft(udgGrafico.Name, Width, udgGrafico.Left)
        udgGrafico.Height = Height - udgGrafico.Top - 35
        udgGrafico.Width = pr_resizeGraphic.GetWidth(udgGrafico.Name, Width, udgGrafico.Width)


        daqAlertMessage.Height = pr_resizeGraphic.GetHeight(daqAlertMessage.Name, Height, daqAlertMessage.Height)
        daqAlertMessage.Width = pr_resizeGraphic.GetWidth(daqAlertMessage.Name, Width, daqAlertMessage.Width)

        daqPopUpSetGraphic.Height = pr_resizeGraphic.GetHeight(daqPopUpSetGraphic.Name, Height, daqPopUpSetGraphic.Height)
        daqPopUpSetGraphic.Width = pr_resizeGraphic.GetWidth(daqPopUpSetGraphic.Name, Width, daqPopUpSetGraphic.Width)

        daqPopUpSetNote.Height = pr_resizeGraphic.GetHeight(daqPopUpSetNote.Name, Height, daqPopUpSetNote.Height)
        daqPopUpSetNote.Width = pr_resizeGraphic.GetWidth(daqPopUpSetNote.Name, Width, daqPopUpSetNote.Width)

        uctProject.Height = pr_resizeGraphic.GetHeight(uctProject.Name, Height, uctProject.Height)
        uctProject.Width = pr_resizeGraphic.GetWidth(uctProject.Name, Width, uctProject.Width)

        uctDescription.Height = pr_resizeGraphic.GetHeight(uctDescription.Name, Height, uctDescription.Height)
        uctDescription.Width = pr_resizeGraphic.GetWidth(uctDescription.Name, Width, uctDescription.Width)
    End Sub

    ''' <summary>
    ''' Captures the current sizes as the normal baseline and must run before prs_resizeNormal,
    ''' which reads pr_resize. The -1 slots match the properties that prs_resizeNormal never asks
    ''' daResize for.
    ''' </summary>
    Private Sub prs_setSizeNormal()
        pr_resize = New TeltaVan.Utilities.daResize(Width, Height)


        pr_resize.AddControlDefaults(labHelpAnalysis.Name, 0, -1, -1, -1, labHelpAnalysis.Left)

        pr_resize.AddControlDefaults(rgvProjects.Name, 0, rgvProjects.Width, rgvProjects.Height, -1, -1)

        pr_resize.AddControlDefaults(rgvAnalysis.Name, 0, rgvAnalysis.Width, rgvAnalysis.Height, -1, rgvAnalysis.Left)

        pr_resize.AddControlDefaults(rgvAnalysisSamples.Name, 0, rgvAnalysisSamples.Width, -1, -1, -1)

        pr_resize.AddControlDefaults(udgGrafico.Name, 0, udgGrafico.Width, -1, -1, udgGrafico.Left)

        pr_resize.AddControlDefaults(daqAlertMessage.Name, 0, daqAlertMessage.Width, daqAlertMessage.Height, -1, -1)

        pr_resize.AddControlDefaults(daqPopUpSetGraphic.Name, 0, daqPopUpSetGraphic.Width, daqPopUpSetGraphic.Height, -1, -1)

        pr_resize.AddControlDefaults(daqPopUpSetNote.Name, 0, daqPopUpSetNote.Width, daqPopUpSetNote.Height, -1, -1)

        pr_resize.AddControlDefaults(uctProject.Name, 0, uctProject.Width, uctProject.Height, -1, -1)

        pr_resize.AddControlDefaults(uctDescription.Name, 0, uctDescription.Width, uctDescription.Height, -1, -1)
    End Sub
    ''' <summary>
    ''' Runs only after the Resize handler has stretched the chart across both grids, so the chart
    ''' width and left recorded here are the spanning ones.
    ''' </summary>
    Private Sub prs_setSizeGraphic()
        pr_resizeGraphic = New TeltaVan.Utilities.daResize(Width, Height)


        pr_resizeGraphic.AddControlDefaults(labHelpAnalysis.Name, 0, -1, -1, -1, labHelpAnalysis.Left)

        pr_resizeGraphic.AddControlDefaults(rgvProjects.Name, 0, rgvProjects.Width, rgvProjects.Height, -1, -1)

        pr_resizeGraphic.AddControlDefaults(rgvAnalysis.Name, 0, rgvAnalysis.Width, rgvAnalysis.Height, -1, rgvAnalysis.Left)

        pr_resizeGraphic.AddControlDefaults(rgvAnalysisSamples.Name, 0, rgvAnalysisSamples.Width, -1, -1, -1)

        pr_resizeGraphic.AddControlDefaults(udgGrafico.Name, 0, udgGrafico.Width, -1, -1, udgGrafico.Left)

        pr_resizeGraphic.AddControlDefaults(daqAlertMessage.Name, 0, daqAlertMessage.Width, daqAlertMessage.Height, -1, -1)

        pr_resizeGraphic.AddControlDefaults(daqPopUpSetGraphic.Name, 0, daqPopUpSetGraphic.Width, daqPopUpSetGraphic.Height, -1, -1)

        pr_resizeGraphic.AddControlDefaults(daqPopUpSetNote.Name, 0, daqPopUpSetNote.Width, daqPopUpSetNote.Height, -1, -1)

        pr_resizeGraphic.AddControlDefaults(uctProject.Name, 0, uctProject.Width, uctProject.Height, -1, -1)

        pr_resizeGraphic.AddControlDefaults(uctDescription.Name, 0, uctDescription.Width, uctDescription.Height, -1, -1)
    End Sub

#End Region

    Private Sub rfProjects_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' A minimized window is skipped, so its tiny size is never used to scale controls or taken
        ' as a baseline.
        If pr_resizing OrElse Me.WindowState = FormWindowState.Minimized Then Exit Sub

        pr_resizing = True
        ' The first pass builds the baselines and later passes only replay them.
        If pr_resizeSet Then
            Select Case pr_panelType
                Case PanelType.NormalPanel : prs_resizeNormal()
                Case PanelType.GraphicPanel : prs_resizeGraphic()
            End Select

            ' The guard is cleared before the chart redraw, so a Resize raised during
            ' UpdateGraphic is handled normally.
            pr_resizing = False

            udgGrafico.ugGraphic.UpdateGraphic(True)
        Else
            prs_setSizeNormal()
            ' This places the chart for the graphic view before its baseline is taken. For
            ' example, with rgvProjects.Left 10, rgvAnalysis.Left 500 and rgvAnalysis.Width 400,
            ' the width becomes 500+400-10=890.
            udgGrafico.Top = labHelpProjects.Top
            udgGrafico.Left = rgvProjects.Left
            udgGrafico.Width = rgvAnalysis.Left + rgvAnalysis.Width - rgvProjects.Left
            udgGrafico.Height = rgvAnalysisSamples.Top + rgvAnalysisSamples.Height - labHelpProjects.Top
            prs_setSizeGraphic()
            ' The window opens in the normal view: the chart goes back beside the samples grid.
            prs_resizeNormal()
            pr_resizeSet = True
            pr_resizing = False
        End If
        ' The window state is stored after every handled Resize, but it is not updated while the
        ' window is minimized because of the early exit.
        pr_lastWindowsState = Me.WindowState

    End Sub

    ''' <summary>
    ''' Only the flag changes. The graphic layout is applied on the next Resize event, not here.
    ''' </summary>
    Private Sub prs_setGraphicPanel()
        pr_panelType = PanelType.GraphicPanel

    End Sub
    ''' <summary>
    ''' Like its graphic counterpart, this only switches the flag that the next Resize reads.
    ''' </summary>
    Private Sub prs_setNormalPanel()
        pr_panelType = PanelType.NormalPanel
    End Sub



#End Region

    ''' <summary>
    ''' Builds no message itself. All arguments are passed to OnEmail handlers along with a final
    ''' True.
    ''' </summary>
    Public Function SendEmail(ByVal pSubject As String, ByVal pBody As String, ByVal pAttachFiles() As String, ByVal pFromEmail As String, ByVal pFromDisplay As String, ByVal pToEmail As String, ByVal pToDisplay As String, ByVal pSmtpServer As String, ByVal pSmtpLogin As String, ByVal pSmtpPwd As String, ByVal pSmtpPort As String, ByVal pSmtpSSL As Boolean) As Boolean


        RaiseEvent OnEmail(Me, pSubject, pBody, pAttachFiles, pFromEmail, pFromDisplay, pToEmail, pToDisplay, pSmtpServer, pSmtpLogin, pSmtpPwd, pSmtpPort, pSmtpSSL, True)

        ' The result is True whatever the handlers do, even when no handler is attached.
        Return True
    End Function

End Class
