' Keeps the form's grids, chart and pop-up panels sized to the form, with two layouts: a normal
' one where the chart sits beside the samples grid and a graphic one where it runs from the
' projects help label to near the bottom of the form. The first handled Resize records one
' baseline per layout in two daResize objects, pr_resize and pr_resizeGraphic. Each later Resize
' asks the object chosen by pr_panelType for each control's new left, width or height. The file
' also sets up a grid column and a filter count on construction, and passes email requests on as
' the OnEmail event.
Imports Windows = System.Windows.Forms
Imports TeltaVan.Utilities
Imports DA.Devices.Controls
Imports DA.Devices.Data
Imports DA.Graphics.Controls
Partial Public Class rfProjects
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Holds 10 until the constructor replaces it with the count from RabInfo.GetFilterPointsCount.
    ''' </summary>
    Dim pr_filterPointsCount As Integer = 10
    ''' <summary>
    ''' Chooses which layout the Resize handler applies; switching it does not re-lay out the form
    ''' until the next Resize.
    ''' </summary>
    Dim pr_panelType As PanelType = PanelType.NormalPanel
    ''' <summary>
    ''' False until the first handled Resize has recorded both baselines; until then the resize
    ''' objects are not built, so the layout routines cannot run.
    ''' </summary>
    Dim pr_resizeSet As Boolean = False
    ''' <summary>
    ''' Re-entry guard for the Resize handler, so a nested Resize during layout returns at once.
    ''' </summary>
    Dim pr_resizing As Boolean = False

    ''' <summary>
    ''' Applies the normal layout: each control gets a value computed by pr_resize from its name,
    ''' the current form size and its current value, except for the samples grid's top and height
    ''' and the chart's top and height, which are set directly.
    ''' </summary>
    Private Sub prs_resizeNormal()
        labHelpAnalysis.Left = CInt(pr_resize.GetLeft(labHelpAnalysis.Name, Me.Width, labHelpAnalysis.Left))
        rgvProjects.Height = CInt(pr_resize.GetHeight(rgvProjects.Name, Me.Height, rgvProjects.Height))
        rgvProjects.Width = CInt(pr_resize.GetWidth(rgvProjects.Name, Me.Width, rgvProjects.Width))
        rgvAnalysis.Left = CInt(pr_resize.GetLeft(rgvAnalysis.Name, Me.Width, rgvAnalysis.Left))
        rgvAnalysis.Height = CInt(pr_resize.GetHeight(rgvAnalysis.Name, Me.Height, rgvAnalysis.Height))
        rgvAnalysis.Width = CInt(pr_resize.GetWidth(rgvAnalysis.Name, Me.Width, rgvAnalysis.Width))
        ' The samples grid starts 3 px below the projects grid and stretches to 35 px above the
        ' form's bottom edge; e.g. projects grid top 40 and height 250 gives top 293, and a form
        ' height of 600 then gives a height of 272.
        rgvAnalysisSamples.Top = rgvProjects.Top + rgvProjects.Height + 3
        rgvAnalysisSamples.Height = Me.Height - rgvAnalysisSamples.Top - 35
        rgvAnalysisSamples.Width = CInt(pr_resize.GetWidth(rgvAnalysisSamples.Name, Me.Width, rgvAnalysisSamples.Width))
        ' In this layout the chart takes the same top and height as the samples grid, so the two
        ' line up.
        udgGrafico.Top = rgvAnalysisSamples.Top
        udgGrafico.Left = CInt(pr_resize.GetLeft(udgGrafico.Name, Me.Width, udgGrafico.Left))
        udgGrafico.Height = rgvAnalysisSamples.Height
        udgGrafico.Width = CInt(pr_resize.GetWidth(udgGrafico.Name, Me.Width, udgGrafico.Width))
        daqAlertMessage.Height = CInt(pr_resize.GetHeight(daqAlertMessage.Name, Me.Height, daqAlertMessage.Height))
        daqAlertMessage.Width = CInt(pr_resize.GetWidth(daqAlertMessage.Name, Me.Width, daqAlertMessage.Width))
        daqPopUpSetGraphic.Height = CInt(pr_resize.GetHeight(daqPopUpSetGraphic.Name, Me.Height, daqPopUpSetGraphic.Height))
        daqPopUpSetGraphic.Width = CInt(pr_resize.GetWidth(daqPopUpSetGraphic.Name, Me.Width, daqPopUpSetGraphic.Width))
        daqPopUpSetNote.Height = CInt(pr_resize.GetHeight(daqPopUpSetNote.Name, Me.Height, daqPopUpSetNote.Height))
        daqPopUpSetNote.Width = CInt(pr_resize.GetWidth(daqPopUpSetNote.Name, Me.Width, daqPopUpSetNote.Width))
        uctProject.Height = CInt(pr_resize.GetHeight(uctProject.Name, Me.Height, uctProject.Height))
        uctProject.Width = CInt(pr_resize.GetWidth(uctProject.Name, Me.Width, uctProject.Width))
        uctDescription.Height = CInt(pr_resize.GetHeight(uctDescription.Name, Me.Height, uctDescription.Height))
        uctDescription.Width = CInt(pr_resize.GetWidth(uctDescription.Name, Me.Width, uctDescription.Width))
    End Sub

    ''' <summary>
    ''' Same steps as the normal layout but using the graphic baseline; only the chart's top and
    ''' height rules differ.
    ''' </summary>
    Private Sub prs_resizeGraphic()
        labHelpAnalysis.Left = CInt(pr_resizeGraphic.GetLeft(labHelpAnalysis.Name, Me.Width, labHelpAnalysis.Left))
        rgvProjects.Height = CInt(pr_resizeGraphic.GetHeight(rgvProjects.Name, Me.Height, rgvProjects.Height))
        rgvProjects.Width = CInt(pr_resizeGraphic.GetWidth(rgvProjects.Name, Me.Width, rgvProjects.Width))
        rgvAnalysis.Left = CInt(pr_resizeGraphic.GetLeft(rgvAnalysis.Name, Me.Width, rgvAnalysis.Left))
        rgvAnalysis.Height = CInt(pr_resizeGraphic.GetHeight(rgvAnalysis.Name, Me.Height, rgvAnalysis.Height))
        rgvAnalysis.Width = CInt(pr_resizeGraphic.GetWidth(rgvAnalysis.Name, Me.Width, rgvAnalysis.Width))
        rgvAnalysisSamples.Top = rgvProjects.Top + rgvProjects.Height + 3
        rgvAnalysisSamples.Height = Me.Height - rgvAnalysisSamples.Top - 35
        rgvAnalysisSamples.Width = CInt(pr_resizeGraphic.GetWidth(rgvAnalysisSamples.Name, Me.Width, rgvAnalysisSamples.Width))
        ' The chart starts at the projects help label's top and stretches to 35 px above the
        ' form's bottom edge.
        udgGrafico.Top = labHelpProjects.Top
        udgGrafico.Left = CInt(pr_resizeGraphic.GetLeft(udgGrafico.Name, Me.Width, udgGrafico.Left))
        udgGrafico.Height = Me.Height - udgGrafico.Top - 35
        udgGrafico.Width = CInt(pr_resizeGraphic.GetWidth(udgGrafico.Name, Me.Width, udgGrafico.Width))
        daqAlertMessage.Height = CInt(pr_resizeGraphic.GetHeight(daqAlertMessage.Name, Me.Height, daqAlertMessage.Height))
        daqAlertMessage.Width = CInt(pr_resizeGraphic.GetWidth(daqAlertMessage.Name, Me.Width, daqAlertMessage.Width))
        daqPopUpSetGraphic.Height = CInt(pr_resizeGraphic.GetHeight(daqPopUpSetGraphic.Name, Me.Height, daqPopUpSetGraphic.Height))
        daqPopUpSetGraphic.Width = CInt(pr_resizeGraphic.GetWidth(daqPopUpSetGraphic.Name, Me.Width, daqPopUpSetGraphic.Width))
        daqPopUpSetNote.Height = CInt(pr_resizeGraphic.GetHeight(daqPopUpSetNote.Name, Me.Height, daqPopUpSetNote.Height))
        daqPopUpSetNote.Width = CInt(pr_resizeGraphic.GetWidth(daqPopUpSetNote.Name, Me.Width, daqPopUpSetNote.Width))
        uctProject.Height = CInt(pr_resizeGraphic.GetHeight(uctProject.Name, Me.Height, uctProject.Height))
        uctProject.Width = CInt(pr_resizeGraphic.GetWidth(uctProject.Name, Me.Width, uctProject.Width))
        uctDescription.Height = CInt(pr_resizeGraphic.GetHeight(uctDescription.Name, Me.Height, uctDescription.Height))
        uctDescription.Width = CInt(pr_resizeGraphic.GetWidth(uctDescription.Name, Me.Width, uctDescription.Width))
    End Sub

    ''' <summary>
    ''' Skips nested calls and the minimized state, so the tiny minimized size never reaches the
    ''' layout math. Because of that early exit, pr_lastWindowsState is never set to Minimized here.
    ''' </summary>
    Private Sub rfProjects_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim llb_exit As Boolean = pr_resizing = True OrElse _
                                  Me.WindowState = Windows.FormWindowState.Minimized
        If llb_exit Then Exit Sub
        pr_resizing = True
        If pr_resizeSet Then
            Select Case pr_panelType
                Case PanelType.NormalPanel
                    prs_resizeNormal()
                Case PanelType.GraphicPanel
                    prs_resizeGraphic()
            End Select
            ' The guard is cleared before the chart is redrawn, not after.
            pr_resizing = False
            udgGrafico.ugGraphic.UpdateGraphic(True)
        Else
            ' The normal baseline must be recorded before the chart is moved, so that it stores
            ' the chart's designer position and width.
            prs_setSizeNormal()
            udgGrafico.Top = labHelpProjects.Top
            udgGrafico.Left = rgvProjects.Left
            ' The chart spans from the left edge of the projects grid to the right edge of the
            ' analysis grid; e.g. projects left 10, analysis left 400 and width 300 give a width
            ' of 690.
            udgGrafico.Width = rgvAnalysis.Left + rgvAnalysis.Width - rgvProjects.Left
            ' The height covers from the help label's top to the samples grid's bottom; e.g. label
            ' top 5, samples top 300 and height 200 give 495.
            udgGrafico.Height = rgvAnalysisSamples.Top + rgvAnalysisSamples.Height - labHelpProjects.Top
            ' Records the graphic baseline with the chart in its enlarged position and size.
            prs_setSizeGraphic()
            ' The window opens in the normal view: the chart goes back beside the samples grid.
            prs_resizeNormal()
            pr_resizeSet = True
            pr_resizing = False
        End If
        pr_lastWindowsState = Me.WindowState
    End Sub

    ''' <summary>
    ''' Builds the normal baseline from the current form size. Each entry gives a control's width,
    ''' height and left, with -1 in the slots this file never queries for that control. CShort
    ''' throws OverflowException for values above 32767.
    ''' </summary>
    Private Sub prs_setSizeNormal()
        pr_resize = New daResize(CShort(Me.Width), CShort(Me.Height))
        pr_resize.AddControlDefaults(labHelpAnalysis.Name, 0, -1, -1, -1, CShort(labHelpAnalysis.Left))
        pr_resize.AddControlDefaults(rgvProjects.Name, 0, CShort(rgvProjects.Width), CShort(rgvProjects.Height), -1, -1)
        pr_resize.AddControlDefaults(rgvAnalysis.Name, 0, CShort(rgvAnalysis.Width), CShort(rgvAnalysis.Height), -1, CShort(rgvAnalysis.Left))
        pr_resize.AddControlDefaults(rgvAnalysisSamples.Name, 0, CShort(rgvAnalysisSamples.Width), -1, -1, -1)
        pr_resize.AddControlDefaults(udgGrafico.Name, 0, CShort(udgGrafico.Width), -1, -1, CShort(udgGrafico.Left))
        pr_resize.AddControlDefaults(daqAlertMessage.Name, 0, CShort(daqAlertMessage.Width), CShort(daqAlertMessage.Height), -1, -1)
        pr_resize.AddControlDefaults(daqPopUpSetGraphic.Name, 0, CShort(daqPopUpSetGraphic.Width), CShort(daqPopUpSetGraphic.Height), -1, -1)
        pr_resize.AddControlDefaults(daqPopUpSetNote.Name, 0, CShort(daqPopUpSetNote.Width), CShort(daqPopUpSetNote.Height), -1, -1)
        pr_resize.AddControlDefaults(uctProject.Name, 0, CShort(uctProject.Width), CShort(uctProject.Height), -1, -1)
        pr_resize.AddControlDefaults(uctDescription.Name, 0, CShort(uctDescription.Width), CShort(uctDescription.Height), -1, -1)
    End Sub

    ''' <summary>
    ''' Builds the graphic baseline in the same way, so it must be called while the controls are in
    ''' their graphic-layout positions.
    ''' </summary>
    Private Sub prs_setSizeGraphic()
        pr_resizeGraphic = New daResize(CShort(Me.Width), CShort(Me.Height))
        pr_resizeGraphic.AddControlDefaults(labHelpAnalysis.Name, 0, -1, -1, -1, CShort(labHelpAnalysis.Left))
        pr_resizeGraphic.AddControlDefaults(rgvProjects.Name, 0, CShort(rgvProjects.Width), CShort(rgvProjects.Height), -1, -1)
        pr_resizeGraphic.AddControlDefaults(rgvAnalysis.Name, 0, CShort(rgvAnalysis.Width), CShort(rgvAnalysis.Height), -1, CShort(rgvAnalysis.Left))
        pr_resizeGraphic.AddControlDefaults(rgvAnalysisSamples.Name, 0, CShort(rgvAnalysisSamples.Width), -1, -1, -1)
        pr_resizeGraphic.AddControlDefaults(udgGrafico.Name, 0, CShort(udgGrafico.Width), -1, -1, CShort(udgGrafico.Left))
        pr_resizeGraphic.AddControlDefaults(daqAlertMessage.Name, 0, CShort(daqAlertMessage.Width), CShort(daqAlertMessage.Height), -1, -1)
        pr_resizeGraphic.AddControlDefaults(daqPopUpSetGraphic.Name, 0, CShort(daqPopUpSetGraphic.Width), CShort(daqPopUpSetGraphic.Height), -1, -1)
        pr_resizeGraphic.AddControlDefaults(daqPopUpSetNote.Name, 0, CShort(daqPopUpSetNote.Width), CShort(daqPopUpSetNote.Height), -1, -1)
        pr_resizeGraphic.AddControlDefaults(uctProject.Name, 0, CShort(uctProject.Width), CShort(uctProject.Height), -1, -1)
        pr_resizeGraphic.AddControlDefaults(uctDescription.Name, 0, CShort(uctDescription.Width), CShort(uctDescription.Height), -1, -1)
    End Sub

    ''' <summary>
    ''' Only sets the flag; the graphic layout appears on the next Resize.
    ''' </summary>
    Private Sub prs_setGraphicPanel()
        pr_panelType = PanelType.GraphicPanel
    End Sub

    ''' <summary>
    ''' Only sets the flag; the normal layout appears on the next Resize.
    ''' </summary>
    Private Sub prs_setNormalPanel()
        pr_panelType = PanelType.NormalPanel
    End Sub


    Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Must run after InitializeComponent, which creates the grid's columns; the "areadif"
        ' column is shown only when the "iss" module is enabled.
        rgvAnalysis.Columns("areadif").IsVisible = RabInfo.IsModuleEnabled("iss")
        pr_filterPointsCount = RabInfo.GetFilterPointsCount

    End Sub

    ''' <summary>
    ''' Sends nothing itself: it raises OnEmail with every argument plus True and returns True
    ''' whether or not a handler is attached or succeeds.
    ''' </summary>
    Public Function SendEmail(ByVal pSubject As String, ByVal pBody As String, ByVal pAttachFiles() As String, ByVal pFromEmail As String, _
                              ByVal pFromDisplay As String, ByVal pToEmail As String, ByVal pToDisplay As String, _
                              ByVal pSmtpServer As String, ByVal pSmtpLogin As String, _
                              ByVal pSmtpPwd As String, ByVal pSmtpPort As String, ByVal pSmtpSSL As Boolean) As Boolean
        RaiseEvent OnEmail(Me, pSubject, pBody, pAttachFiles, pFromEmail, pFromDisplay, pToEmail, pToDisplay, pSmtpServer, pSmtpLogin, pSmtpPwd, pSmtpPort, pSmtpSSL, True)
        Return True
    End Function


End Class
