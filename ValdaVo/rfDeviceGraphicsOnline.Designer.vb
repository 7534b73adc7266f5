<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rfDeviceGraphicsOnline
    Inherits Telerik.WinControls.UI.RadForm

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DescriptionTextListDataItem1 As Telerik.WinControls.UI.DescriptionTextListDataItem = New Telerik.WinControls.UI.DescriptionTextListDataItem()
        Dim DescriptionTextListDataItem21 As Telerik.WinControls.UI.DescriptionTextListDataItem = New Telerik.WinControls.UI.DescriptionTextListDataItem()
        Dim DescriptionTextListDataItem22 As Telerik.WinControls.UI.DescriptionTextListDataItem = New Telerik.WinControls.UI.DescriptionTextListDataItem()
        Dim DescriptionTextListDataItem23 As Telerik.WinControls.UI.DescriptionTextListDataItem = New Telerik.WinControls.UI.DescriptionTextListDataItem()
        Dim DescriptionTextListDataItem24 As Telerik.WinControls.UI.DescriptionTextListDataItem = New Telerik.WinControls.UI.DescriptionTextListDataItem()
        Dim DescriptionTextListDataItem25 As Telerik.WinControls.UI.DescriptionTextListDataItem = New Telerik.WinControls.UI.DescriptionTextListDataItem()
        Dim DescriptionTextListDataItem26 As Telerik.WinControls.UI.DescriptionTextListDataItem = New Telerik.WinControls.UI.DescriptionTextListDataItem()
        Dim DescriptionTextListDataItem3 As Telerik.WinControls.UI.DescriptionTextListDataItem = New Telerik.WinControls.UI.DescriptionTextListDataItem()
        Dim DescriptionTextListDataItem4 As Telerik.WinControls.UI.DescriptionTextListDataItem = New Telerik.WinControls.UI.DescriptionTextListDataItem()
        Dim DescriptionTextListDataItem5 As Telerik.WinControls.UI.DescriptionTextListDataItem = New Telerik.WinControls.UI.DescriptionTextListDataItem()
        Dim DescriptionTextListDataItem6 As Telerik.WinControls.UI.DescriptionTextListDataItem = New Telerik.WinControls.UI.DescriptionTextListDataItem()
        Dim DescriptionTextListDataItem7 As Telerik.WinControls.UI.DescriptionTextListDataItem = New Telerik.WinControls.UI.DescriptionTextListDataItem()
        Dim DescriptionTextListDataItem8 As Telerik.WinControls.UI.DescriptionTextListDataItem = New Telerik.WinControls.UI.DescriptionTextListDataItem()
        Dim DescriptionTextListDataItem9 As Telerik.WinControls.UI.DescriptionTextListDataItem = New Telerik.WinControls.UI.DescriptionTextListDataItem()
        Dim DescriptionTextListDataItem10 As Telerik.WinControls.UI.DescriptionTextListDataItem = New Telerik.WinControls.UI.DescriptionTextListDataItem()
        Dim DescriptionTextListDataItem11 As Telerik.WinControls.UI.DescriptionTextListDataItem = New Telerik.WinControls.UI.DescriptionTextListDataItem()
        Dim DescriptionTextListDataItem12 As Telerik.WinControls.UI.DescriptionTextListDataItem = New Telerik.WinControls.UI.DescriptionTextListDataItem()
        Dim DescriptionTextListDataItem13 As Telerik.WinControls.UI.DescriptionTextListDataItem = New Telerik.WinControls.UI.DescriptionTextListDataItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rfDeviceGraphicsOnline))
        Me.DesertTheme1 = New Telerik.WinControls.Themes.DesertTheme()
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        Me.rpPanels = New Telerik.WinControls.UI.RadPanel()
        Me.rlLegenda = New Telerik.WinControls.UI.RadLabel()
        Me.rddlLegenda = New Telerik.WinControls.UI.RadDropDownList()
        Me.rlNote = New Telerik.WinControls.UI.RadLabel()
        Me.rddlNote = New Telerik.WinControls.UI.RadDropDownList()
        Me.rbGraphicPanel = New Telerik.WinControls.UI.RadButton()
        Me.rbNotes = New Telerik.WinControls.UI.RadButton()
        Me.uctProject = New DA.Devices.Controls.ucDAQSelectProject()
        Me.daqPopUpSetGraphic = New DA.Devices.Controls.ucDAQSetGraphic()
        Me.daqPopUpSetNote = New DA.Devices.Controls.ucDAQSetNote()
        Me.ofdLogo = New System.Windows.Forms.OpenFileDialog()
        Me.daqAlertMessage = New DA.Devices.Controls.ucMessage()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.uctDescription = New DA.Devices.Controls.ucValue()
        Me.daqEmails = New DA.Devices.Controls.ucDAQEmails()
        Me.rmProjects = New Telerik.WinControls.UI.RadMenu()
        Me.rssStatus = New Telerik.WinControls.UI.RadStatusStrip()
        Me.RadLabelElement1 = New Telerik.WinControls.UI.RadLabelElement()
        Me.RadLabelElement2 = New Telerik.WinControls.UI.RadLabelElement()
        Me.rleStartTime = New Telerik.WinControls.UI.RadLabelElement()
        Me.RadLabelElement4 = New Telerik.WinControls.UI.RadLabelElement()
        Me.ugTemperatureData = New DA.Controls.ucGraphicXY()
        CType(Me.rpPanels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.rpPanels.SuspendLayout()
        CType(Me.rlLegenda, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rddlLegenda, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rddlNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbGraphicPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rmProjects, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rssStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rpPanels
        '
        Me.rpPanels.BackColor = System.Drawing.Color.DarkGray
        Me.rpPanels.Controls.Add(Me.rlLegenda)
        Me.rpPanels.Controls.Add(Me.rddlLegenda)
        Me.rpPanels.Controls.Add(Me.rlNote)
        Me.rpPanels.Controls.Add(Me.rddlNote)
        Me.rpPanels.Controls.Add(Me.rbGraphicPanel)
        Me.rpPanels.Controls.Add(Me.rbNotes)
        Me.rpPanels.Dock = System.Windows.Forms.DockStyle.Top
        Me.rpPanels.Location = New System.Drawing.Point(0, 21)
        Me.rpPanels.Name = "rpPanels"
        Me.rpPanels.Size = New System.Drawing.Size(974, 59)
        Me.rpPanels.TabIndex = 3
        Me.rpPanels.ThemeName = "Office2010Black"
        '
        'rlLegenda
        '
        Me.rlLegenda.Location = New System.Drawing.Point(191, 32)
        Me.rlLegenda.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.rlLegenda.MaximumSize = New System.Drawing.Size(0, 17)
        Me.rlLegenda.Name = "rlLegenda"
        '
        '
        '
        Me.rlLegenda.RootElement.MaxSize = New System.Drawing.Size(0, 17)
        Me.rlLegenda.Size = New System.Drawing.Size(54, 17)
        Me.rlLegenda.TabIndex = 28
        Me.rlLegenda.Text = "LEGENDA"
        Me.rlLegenda.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'rddlLegenda
        '
        DescriptionTextListDataItem1.Text = "PA - Pausa"
        DescriptionTextListDataItem1.TextWrap = True
        DescriptionTextListDataItem21.Text = "M1 - In Misura (1)"
        DescriptionTextListDataItem21.TextWrap = True
        DescriptionTextListDataItem22.Text = "M2 - In Misura (2)"
        DescriptionTextListDataItem22.TextWrap = True
        DescriptionTextListDataItem23.Text = "MC - Inizio Minicontatto"
        DescriptionTextListDataItem23.TextWrap = True
        DescriptionTextListDataItem24.Text = "DW - Analisi down"
        DescriptionTextListDataItem24.TextWrap = True
        DescriptionTextListDataItem25.Text = "UP - Analisi up"
        DescriptionTextListDataItem25.TextWrap = True
        DescriptionTextListDataItem26.Text = "FC - Calcolo del fattore di correzione"
        DescriptionTextListDataItem26.TextWrap = True
        DescriptionTextListDataItem3.Text = "CA - Inizio calibrazione"
        DescriptionTextListDataItem3.TextWrap = True
        DescriptionTextListDataItem4.Text = "SY - Stand By"
        DescriptionTextListDataItem4.TextWrap = True
        DescriptionTextListDataItem5.Text = "LV - Lavaggio"
        DescriptionTextListDataItem5.TextWrap = True
        DescriptionTextListDataItem6.Text = "UPN - Salita senza memorizzazione"
        DescriptionTextListDataItem6.TextWrap = True
        DescriptionTextListDataItem7.Text = "SAW - Analisi SAT in attesa"
        DescriptionTextListDataItem7.TextWrap = True
        DescriptionTextListDataItem8.Text = "FCW - Attesa calcolo fattore di correzione"
        DescriptionTextListDataItem8.TextWrap = True
        DescriptionTextListDataItem9.Text = "MCO - Inizio analisi MCO"
        DescriptionTextListDataItem9.TextWrap = True
        DescriptionTextListDataItem10.Text = "SAT - Inizio analisi SAT"
        DescriptionTextListDataItem10.TextWrap = True
        DescriptionTextListDataItem11.Text = "FST - Inizio analisi FST"
        DescriptionTextListDataItem11.TextWrap = True
        DescriptionTextListDataItem12.Text = "MCC - Inizio analisi MCC"
        DescriptionTextListDataItem12.TextWrap = True
        DescriptionTextListDataItem13.Text = "MCL - Inizio analisi MCL"
        DescriptionTextListDataItem13.TextWrap = True
        Me.rddlLegenda.Items.Add(DescriptionTextListDataItem1)
        Me.rddlLegenda.Items.Add(DescriptionTextListDataItem21)
        Me.rddlLegenda.Items.Add(DescriptionTextListDataItem22)
        Me.rddlLegenda.Items.Add(DescriptionTextListDataItem23)
        Me.rddlLegenda.Items.Add(DescriptionTextListDataItem24)
        Me.rddlLegenda.Items.Add(DescriptionTextListDataItem25)
        Me.rddlLegenda.Items.Add(DescriptionTextListDataItem26)
        Me.rddlLegenda.Items.Add(DescriptionTextListDataItem3)
        Me.rddlLegenda.Items.Add(DescriptionTextListDataItem4)
        Me.rddlLegenda.Items.Add(DescriptionTextListDataItem5)
        Me.rddlLegenda.Items.Add(DescriptionTextListDataItem6)
        Me.rddlLegenda.Items.Add(DescriptionTextListDataItem7)
        Me.rddlLegenda.Items.Add(DescriptionTextListDataItem8)
        Me.rddlLegenda.Items.Add(DescriptionTextListDataItem9)
        Me.rddlLegenda.Items.Add(DescriptionTextListDataItem10)
        Me.rddlLegenda.Items.Add(DescriptionTextListDataItem11)
        Me.rddlLegenda.Items.Add(DescriptionTextListDataItem12)
        Me.rddlLegenda.Items.Add(DescriptionTextListDataItem13)
        Me.rddlLegenda.Location = New System.Drawing.Point(250, 32)
        Me.rddlLegenda.Name = "rddlLegenda"
        Me.rddlLegenda.RootElement.AccessibleDescription = Nothing
        Me.rddlLegenda.RootElement.AccessibleName = Nothing
        Me.rddlLegenda.RootElement.Alignment = System.Drawing.ContentAlignment.TopLeft
        Me.rddlLegenda.RootElement.AngleTransform = 0.0!
        Me.rddlLegenda.RootElement.FlipText = False
        Me.rddlLegenda.RootElement.Margin = New System.Windows.Forms.Padding(0)
        Me.rddlLegenda.RootElement.Text = Nothing
        Me.rddlLegenda.RootElement.TextOrientation = System.Windows.Forms.Orientation.Horizontal
        Me.rddlLegenda.Size = New System.Drawing.Size(399, 20)
        Me.rddlLegenda.TabIndex = 27
        Me.rddlLegenda.ThemeName = "Office2010Black"
        '
        'rlNote
        '
        Me.rlNote.Location = New System.Drawing.Point(210, 9)
        Me.rlNote.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.rlNote.MaximumSize = New System.Drawing.Size(0, 17)
        Me.rlNote.Name = "rlNote"
        '
        '
        '
        Me.rlNote.RootElement.MaxSize = New System.Drawing.Size(0, 17)
        Me.rlNote.Size = New System.Drawing.Size(35, 17)
        Me.rlNote.TabIndex = 26
        Me.rlNote.Text = "NOTE"
        Me.rlNote.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'rddlNote
        '
        Me.rddlNote.Location = New System.Drawing.Point(250, 8)
        Me.rddlNote.Name = "rddlNote"
        Me.rddlNote.RootElement.AccessibleDescription = Nothing
        Me.rddlNote.RootElement.AccessibleName = Nothing
        Me.rddlNote.RootElement.Alignment = System.Drawing.ContentAlignment.TopLeft
        Me.rddlNote.RootElement.AngleTransform = 0.0!
        Me.rddlNote.RootElement.FlipText = False
        Me.rddlNote.RootElement.Margin = New System.Windows.Forms.Padding(0)
        Me.rddlNote.RootElement.Text = Nothing
        Me.rddlNote.RootElement.TextOrientation = System.Windows.Forms.Orientation.Horizontal
        Me.rddlNote.Size = New System.Drawing.Size(633, 20)
        Me.rddlNote.TabIndex = 10
        Me.rddlNote.ThemeName = "Office2010Black"
        '
        'rbGraphicPanel
        '
        Me.rbGraphicPanel.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.rbGraphicPanel.Image = CType(resources.GetObject("rbGraphicPanel.Image"), System.Drawing.Image)
        Me.rbGraphicPanel.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbGraphicPanel.Location = New System.Drawing.Point(6, 3)
        Me.rbGraphicPanel.Name = "rbGraphicPanel"
        Me.rbGraphicPanel.RootElement.AccessibleDescription = Nothing
        Me.rbGraphicPanel.RootElement.AccessibleName = Nothing
        Me.rbGraphicPanel.RootElement.Alignment = System.Drawing.ContentAlignment.TopLeft
        Me.rbGraphicPanel.RootElement.AngleTransform = 0.0!
        Me.rbGraphicPanel.RootElement.FlipText = False
        Me.rbGraphicPanel.RootElement.Margin = New System.Windows.Forms.Padding(0)
        Me.rbGraphicPanel.RootElement.Text = Nothing
        Me.rbGraphicPanel.RootElement.TextOrientation = System.Windows.Forms.Orientation.Horizontal
        Me.rbGraphicPanel.Size = New System.Drawing.Size(55, 52)
        Me.rbGraphicPanel.TabIndex = 8
        Me.rbGraphicPanel.ThemeName = "Office2010Black"
        Me.rbGraphicPanel.Visible = False
        '
        'rbNotes
        '
        Me.rbNotes.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.rbNotes.Image = CType(resources.GetObject("rbNotes.Image"), System.Drawing.Image)
        Me.rbNotes.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbNotes.Location = New System.Drawing.Point(65, 3)
        Me.rbNotes.Name = "rbNotes"
        Me.rbNotes.Size = New System.Drawing.Size(55, 52)
        Me.rbNotes.TabIndex = 3
        Me.rbNotes.ThemeName = "Office2010Black"
        '
        'uctProject
        '
        Me.uctProject.BackColor = System.Drawing.Color.Transparent
        Me.uctProject.BackgroundImage = CType(resources.GetObject("uctProject.BackgroundImage"), System.Drawing.Image)
        Me.uctProject.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.uctProject.Location = New System.Drawing.Point(980, 97)
        Me.uctProject.Name = "uctProject"
        Me.uctProject.ProjectsDT = Nothing
        Me.uctProject.ProjectText = ""
        Me.uctProject.Size = New System.Drawing.Size(261, 225)
        Me.uctProject.TabIndex = 21
        Me.uctProject.Visible = False
        '
        'daqPopUpSetGraphic
        '
        Me.daqPopUpSetGraphic.BackColor = System.Drawing.Color.Transparent
        Me.daqPopUpSetGraphic.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.daqPopUpSetGraphic.Location = New System.Drawing.Point(263, 529)
        Me.daqPopUpSetGraphic.Name = "daqPopUpSetGraphic"
        Me.daqPopUpSetGraphic.Size = New System.Drawing.Size(280, 420)
        Me.daqPopUpSetGraphic.TabIndex = 23
        Me.daqPopUpSetGraphic.Visible = False
        '
        'daqPopUpSetNote
        '
        Me.daqPopUpSetNote.BackColor = System.Drawing.Color.Transparent
        Me.daqPopUpSetNote.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.daqPopUpSetNote.Location = New System.Drawing.Point(582, 540)
        Me.daqPopUpSetNote.Name = "daqPopUpSetNote"
        Me.daqPopUpSetNote.Size = New System.Drawing.Size(280, 400)
        Me.daqPopUpSetNote.TabIndex = 91
        Me.daqPopUpSetNote.Visible = False
        '
        'daqAlertMessage
        '
        Me.daqAlertMessage.Action = Nothing
        Me.daqAlertMessage.AlertEnabled = False
        Me.daqAlertMessage.AlertInterval = 1000.0R
        Me.daqAlertMessage.BackColor = System.Drawing.Color.Transparent
        Me.daqAlertMessage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.daqAlertMessage.BeepCount = 0
        Me.daqAlertMessage.Location = New System.Drawing.Point(1008, 508)
        Me.daqAlertMessage.Message = "RICORDARSI  DI CARICARE IL DOSATORE"
        Me.daqAlertMessage.Name = "daqAlertMessage"
        Me.daqAlertMessage.Size = New System.Drawing.Size(280, 292)
        Me.daqAlertMessage.TabIndex = 92
        Me.daqAlertMessage.Visible = False
        Me.daqAlertMessage.YesNo = True
        '
        'uctDescription
        '
        Me.uctDescription.Action = Nothing
        Me.uctDescription.BackColor = System.Drawing.Color.Transparent
        Me.uctDescription.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.uctDescription.DataName = Nothing
        Me.uctDescription.Location = New System.Drawing.Point(978, 328)
        Me.uctDescription.Name = "uctDescription"
        Me.uctDescription.PwdChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.uctDescription.Size = New System.Drawing.Size(357, 156)
        Me.uctDescription.SubTitle = ""
        Me.uctDescription.TabIndex = 93
        Me.uctDescription.Title = ""
        Me.uctDescription.Type = Nothing
        Me.uctDescription.Value = ""
        Me.uctDescription.Visible = False
        '
        'daqEmails
        '
        Me.daqEmails.DataSource = Nothing
        Me.daqEmails.EmailTo = Nothing
        Me.daqEmails.Location = New System.Drawing.Point(1274, 145)
        Me.daqEmails.MultiSelect = False
        Me.daqEmails.Name = "daqEmails"
        Me.daqEmails.Size = New System.Drawing.Size(280, 450)
        Me.daqEmails.TabIndex = 94
        Me.daqEmails.Visible = False
        '
        'rmProjects
        '
        Me.rmProjects.Location = New System.Drawing.Point(0, 0)
        Me.rmProjects.Name = "rmProjects"
        Me.rmProjects.Size = New System.Drawing.Size(974, 21)
        Me.rmProjects.TabIndex = 2
        Me.rmProjects.Text = "RadMenu1"
        Me.rmProjects.ThemeName = "Office2010Black"
        '
        'rssStatus
        '
        Me.rssStatus.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadLabelElement1, Me.RadLabelElement2, Me.rleStartTime, Me.RadLabelElement4})
        Me.rssStatus.Location = New System.Drawing.Point(0, 484)
        Me.rssStatus.Name = "rssStatus"
        Me.rssStatus.Size = New System.Drawing.Size(974, 21)
        Me.rssStatus.TabIndex = 96
        Me.rssStatus.Text = "RadStatusStrip1"
        Me.rssStatus.ThemeName = "Office2010Black"
        '
        'RadLabelElement1
        '
        Me.RadLabelElement1.AccessibleDescription = "Start Time"
        Me.RadLabelElement1.AccessibleName = "Start Time"
        Me.RadLabelElement1.Name = "RadLabelElement1"
        Me.rssStatus.SetSpring(Me.RadLabelElement1, False)
        Me.RadLabelElement1.Text = "Start Time"
        Me.RadLabelElement1.TextWrap = True
        Me.RadLabelElement1.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'RadLabelElement2
        '
        Me.RadLabelElement2.AccessibleDescription = "  "
        Me.RadLabelElement2.AccessibleName = "  "
        Me.RadLabelElement2.Name = "RadLabelElement2"
        Me.rssStatus.SetSpring(Me.RadLabelElement2, False)
        Me.RadLabelElement2.Text = "  "
        Me.RadLabelElement2.TextWrap = True
        Me.RadLabelElement2.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rleStartTime
        '
        Me.rleStartTime.AccessibleDescription = "TIME"
        Me.rleStartTime.AccessibleName = "TIME"
        Me.rleStartTime.Name = "rleStartTime"
        Me.rssStatus.SetSpring(Me.rleStartTime, False)
        Me.rleStartTime.Text = "TIME"
        Me.rleStartTime.TextWrap = True
        Me.rleStartTime.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'RadLabelElement4
        '
        Me.RadLabelElement4.AccessibleDescription = "  "
        Me.RadLabelElement4.AccessibleName = "  "
        Me.RadLabelElement4.Name = "RadLabelElement4"
        Me.rssStatus.SetSpring(Me.RadLabelElement4, False)
        Me.RadLabelElement4.Text = "  "
        Me.RadLabelElement4.TextWrap = True
        Me.RadLabelElement4.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'ugTemperatureData
        '
        Me.ugTemperatureData.AutoXScale = True
        Me.ugTemperatureData.AutoYScale = True
        Me.ugTemperatureData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ugTemperatureData.EmptyMessage = "There is no or empty series"
        Me.ugTemperatureData.Location = New System.Drawing.Point(0, 80)
        Me.ugTemperatureData.Name = "ugTemperatureData"
        Me.ugTemperatureData.Size = New System.Drawing.Size(974, 404)
        Me.ugTemperatureData.TabIndex = 97
        Me.ugTemperatureData.Title = "Chart Title"
        '
        'rfDeviceGraphicsOnline
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(974, 505)
        Me.ControlBox = False
        Me.Controls.Add(Me.ugTemperatureData)
        Me.Controls.Add(Me.rssStatus)
        Me.Controls.Add(Me.daqEmails)
        Me.Controls.Add(Me.uctDescription)
        Me.Controls.Add(Me.daqAlertMessage)
        Me.Controls.Add(Me.daqPopUpSetNote)
        Me.Controls.Add(Me.daqPopUpSetGraphic)
        Me.Controls.Add(Me.uctProject)
        Me.Controls.Add(Me.rpPanels)
        Me.Controls.Add(Me.rmProjects)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "rfDeviceGraphicsOnline"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Devices test graphics"
        Me.ThemeName = "Office2010Black"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.rpPanels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.rpPanels.ResumeLayout(False)
        Me.rpPanels.PerformLayout()
        CType(Me.rlLegenda, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rddlLegenda, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rddlNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbGraphicPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rmProjects, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rssStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DesertTheme1 As Telerik.WinControls.Themes.DesertTheme
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents rpPanels As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rbNotes As Telerik.WinControls.UI.RadButton
    Friend WithEvents uctProject As DA.Devices.Controls.ucDAQSelectProject
    Friend WithEvents daqPopUpSetGraphic As DA.Devices.Controls.ucDAQSetGraphic
    Friend WithEvents daqPopUpSetNote As DA.Devices.Controls.ucDAQSetNote
    Friend WithEvents ofdLogo As System.Windows.Forms.OpenFileDialog
    Friend WithEvents daqAlertMessage As DA.Devices.Controls.ucMessage
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents uctDescription As DA.Devices.Controls.ucValue
    Friend WithEvents daqEmails As DA.Devices.Controls.ucDAQEmails
    Friend WithEvents rmProjects As Telerik.WinControls.UI.RadMenu
    Friend WithEvents rbGraphicPanel As Telerik.WinControls.UI.RadButton
    Friend WithEvents rddlNote As Telerik.WinControls.UI.RadDropDownList
    Private WithEvents rlLegenda As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rddlLegenda As Telerik.WinControls.UI.RadDropDownList
    Private WithEvents rlNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rssStatus As Telerik.WinControls.UI.RadStatusStrip
    Friend WithEvents RadLabelElement1 As Telerik.WinControls.UI.RadLabelElement
    Friend WithEvents RadLabelElement2 As Telerik.WinControls.UI.RadLabelElement
    Friend WithEvents rleStartTime As Telerik.WinControls.UI.RadLabelElement
    Friend WithEvents RadLabelElement4 As Telerik.WinControls.UI.RadLabelElement
    Friend WithEvents ugTemperatureData As DA.Controls.ucGraphicXY
End Class
