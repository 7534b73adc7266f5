Imports DA.Devices.Controllers
Imports DA.Test.Roll
Imports DA.Devices.Configurator
Imports System.Threading
Imports DA.CheckStab
Imports DA.Devices
Imports TeltaVan.Devices.Data
Imports TeltaVan.Devices.DAQ
Imports Telerik.WinControls
Imports System.Windows.Forms


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class mdiCheckstab
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from the finalizer, and managed components
            ' must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                ' The tooltip and timMain were both created with Me.components as their container,
                ' so disposing the container here also disposes them and stops the timer.
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form is disposed even if disposing the component list
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiCheckstab))
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        Me.RadCommandBar1 = New Telerik.WinControls.UI.RadCommandBar()
        Me.CommandBarRowElement1 = New Telerik.WinControls.UI.CommandBarRowElement()
        Me.seMainBar = New Telerik.WinControls.UI.CommandBarStripElement()
        Me.ddbLingue = New Telerik.WinControls.UI.CommandBarDropDownButton()
        Me.rmbiDeutsch = New Telerik.WinControls.UI.RadMenuButtonItem()
        Me.rmbiEnglish = New Telerik.WinControls.UI.RadMenuButtonItem()
        Me.rmbiEspanol = New Telerik.WinControls.UI.RadMenuButtonItem()
        Me.rmbiFrancais = New Telerik.WinControls.UI.RadMenuButtonItem()
        Me.rmbiItaliano = New Telerik.WinControls.UI.RadMenuButtonItem()
        Me.rmbiPortugues = New Telerik.WinControls.UI.RadMenuButtonItem()
        Me.bProjects = New Telerik.WinControls.UI.CommandBarButton()
        Me.bAddDevice = New Telerik.WinControls.UI.CommandBarButton()
        Me.bSMTP = New Telerik.WinControls.UI.CommandBarButton()
        Me.bArrange = New Telerik.WinControls.UI.CommandBarButton()
        Me.CommandBarSeparator1 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.bInfo = New Telerik.WinControls.UI.CommandBarButton()
        Me.CommandBarSeparator2 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.timMain = New System.Windows.Forms.Timer(Me.components)
        CType(Me.RadCommandBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadCommandBar1
        '
        Me.RadCommandBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadCommandBar1.Location = New System.Drawing.Point(0, 0)
        Me.RadCommandBar1.Name = "RadCommandBar1"
        Me.RadCommandBar1.Rows.AddRange(New Telerik.WinControls.UI.CommandBarRowElement() {Me.CommandBarRowElement1})
        Me.RadCommandBar1.Size = New System.Drawing.Size(1016, 65)
        Me.RadCommandBar1.TabIndex = 9
        Me.RadCommandBar1.Text = "Testo"
        Me.RadCommandBar1.ThemeName = "Office2010Black"
        '
        'CommandBarRowElement1
        '
        Me.CommandBarRowElement1.MinSize = New System.Drawing.Size(25, 25)
        Me.CommandBarRowElement1.Strips.AddRange(New Telerik.WinControls.UI.CommandBarStripElement() {Me.seMainBar})
        Me.CommandBarRowElement1.Text = ""
        '
        'seMainBar
        '
        Me.seMainBar.DisplayName = "Bar elements"
        Me.seMainBar.Items.AddRange(New Telerik.WinControls.UI.RadCommandBarBaseItem() {Me.ddbLingue, Me.bProjects, Me.bAddDevice, Me.bSMTP, Me.bArrange, Me.CommandBarSeparator1, Me.bInfo, Me.CommandBarSeparator2})
        Me.seMainBar.Name = "CommandBarStripElement1"
        Me.seMainBar.Text = ""
        '
        'ddbLingue
        '
        Me.ddbLingue.AccessibleDescription = "CommandBarDropDownButton3"
        Me.ddbLingue.AccessibleName = "CommandBarDropDownButton3"
        Me.ddbLingue.AutoSize = True
        Me.ddbLingue.DisplayName = "Language"
        Me.ddbLingue.DrawText = True
        Me.ddbLingue.Image = CType(resources.GetObject("ddbLingue.Image"), System.Drawing.Image)
        Me.ddbLingue.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.ddbLingue.Items.AddRange(New Telerik.WinControls.RadItem() {Me.rmbiDeutsch, Me.rmbiEnglish, Me.rmbiEspanol, Me.rmbiFrancais, Me.rmbiItaliano, Me.rmbiPortugues})
        Me.ddbLingue.Name = "ddbLingue"
        Me.ddbLingue.StretchVertically = False
        Me.ddbLingue.Text = "English"
        Me.ddbLingue.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.ddbLingue.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ddbLingue.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmbiDeutsch
        '
        Me.rmbiDeutsch.AccessibleDescription = "Deutsch"
        Me.rmbiDeutsch.AccessibleName = "Deutsch"
        Me.rmbiDeutsch.ButtonElement.AccessibleDescription = "Deutsch"
        Me.rmbiDeutsch.ButtonElement.AccessibleName = "Deutsch"
        Me.rmbiDeutsch.Image = My.Resources.Resources.deutschsmall
        Me.rmbiDeutsch.Name = "rmbiDeutsch"
        Me.rmbiDeutsch.Text = "Deutsch"
        Me.rmbiDeutsch.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmbiEnglish
        '
        Me.rmbiEnglish.AccessibleDescription = "English"
        Me.rmbiEnglish.AccessibleName = "English"
        Me.rmbiEnglish.ButtonElement.AccessibleDescription = "English"
        Me.rmbiEnglish.ButtonElement.AccessibleName = "English"
        Me.rmbiEnglish.Image = My.Resources.Resources.englishsmall
        Me.rmbiEnglish.Name = "rmbiEnglish"
        Me.rmbiEnglish.Text = "English"
        Me.rmbiEnglish.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmbiEspanol
        '
        Me.rmbiEspanol.AccessibleDescription = "Español"
        Me.rmbiEspanol.AccessibleName = "Español"
        Me.rmbiEspanol.ButtonElement.AccessibleDescription = "Español"
        Me.rmbiEspanol.ButtonElement.AccessibleName = "Español"
        Me.rmbiEspanol.Image = My.Resources.Resources.españolsmall
        Me.rmbiEspanol.Name = "rmbiEspanol"
        Me.rmbiEspanol.Text = "Español"
        Me.rmbiEspanol.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmbiFrancais
        '
        Me.rmbiFrancais.AccessibleDescription = "Francais"
        Me.rmbiFrancais.AccessibleName = "Francais"
        Me.rmbiFrancais.ButtonElement.AccessibleDescription = "Francais"
        Me.rmbiFrancais.ButtonElement.AccessibleName = "Francais"
        Me.rmbiFrancais.Image = My.Resources.Resources.francaissmall
        Me.rmbiFrancais.Name = "rmbiFrancais"
        Me.rmbiFrancais.Text = "Francais"
        Me.rmbiFrancais.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmbiItaliano
        '
        Me.rmbiItaliano.AccessibleDescription = "Italiano"
        Me.rmbiItaliano.AccessibleName = "Italiano"
        Me.rmbiItaliano.ButtonElement.AccessibleDescription = "Italiano"
        Me.rmbiItaliano.ButtonElement.AccessibleName = "Italiano"
        Me.rmbiItaliano.Image = My.Resources.Resources.italianosmall
        Me.rmbiItaliano.Name = "rmbiItaliano"
        Me.rmbiItaliano.Text = "Italiano"
        Me.rmbiItaliano.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmbiPortugues
        '
        Me.rmbiPortugues.AccessibleDescription = "Portugues"
        Me.rmbiPortugues.AccessibleName = "Portugues"
        Me.rmbiPortugues.ButtonElement.AccessibleDescription = "Portugues"
        Me.rmbiPortugues.ButtonElement.AccessibleName = "Portugues"
        Me.rmbiPortugues.Image = My.Resources.Resources.portuguessmall
        Me.rmbiPortugues.Name = "rmbiPortugues"
        Me.rmbiPortugues.Text = "Portugues"
        Me.rmbiPortugues.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'bProjects
        '
        Me.bProjects.AccessibleDescription = "CommandBarButton2"
        Me.bProjects.AccessibleName = "CommandBarButton2"
        Me.bProjects.DisplayName = "Projects"
        Me.bProjects.Image = CType(resources.GetObject("bProjects.Image"), System.Drawing.Image)
        Me.bProjects.Name = "bProjects"
        Me.bProjects.Text = ""
        Me.bProjects.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'bAddDevice
        '
        Me.bAddDevice.AccessibleDescription = "CommandBarButton1"
        Me.bAddDevice.AccessibleName = "CommandBarButton1"
        Me.bAddDevice.AutoSize = True
        Me.bAddDevice.DisplayName = "AddDevice"
        Me.bAddDevice.Image = CType(resources.GetObject("bAddDevice.Image"), System.Drawing.Image)
        Me.bAddDevice.Name = "bAddDevice"
        Me.bAddDevice.Text = ""
        Me.bAddDevice.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'bSMTP
        '
        Me.bSMTP.AccessibleDescription = "CommandBarButton3"
        Me.bSMTP.AccessibleName = "CommandBarButton3"
        Me.bSMTP.DisplayName = "Email"
        Me.bSMTP.Image = CType(resources.GetObject("bSMTP.Image"), System.Drawing.Image)
        Me.bSMTP.Name = "bSMTP"
        Me.bSMTP.Text = "CommandBarButton3"
        Me.bSMTP.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'bArrange
        '
        Me.bArrange.AccessibleDescription = "CommandBarButton4"
        Me.bArrange.AccessibleName = "CommandBarButton4"
        Me.bArrange.DisplayName = "Arrange"
        Me.bArrange.Image = CType(resources.GetObject("bArrange.Image"), System.Drawing.Image)
        Me.bArrange.Name = "bArrange"
        Me.bArrange.Text = "CommandBarButton4"
        Me.bArrange.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'CommandBarSeparator1
        '
        Me.CommandBarSeparator1.AccessibleDescription = "CommandBarSeparator1"
        Me.CommandBarSeparator1.AccessibleName = "CommandBarSeparator1"
        Me.CommandBarSeparator1.DisplayName = "Sep1"
        Me.CommandBarSeparator1.Name = "CommandBarSeparator1"
        Me.CommandBarSeparator1.Visibility = Telerik.WinControls.ElementVisibility.Visible
        Me.CommandBarSeparator1.VisibleInOverflowMenu = False
        '
        'bInfo
        '
        Me.bInfo.AccessibleDescription = "CommandBarButton1"
        Me.bInfo.AccessibleName = "CommandBarButton1"
        Me.bInfo.DisplayName = "Info"
        Me.bInfo.Image = My.Resources.Resources.INFO3
        Me.bInfo.Name = "bInfo"
        Me.bInfo.Text = "Info"
        Me.bInfo.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'CommandBarSeparator2
        '
        Me.CommandBarSeparator2.AccessibleDescription = "CommandBarSeparator2"
        Me.CommandBarSeparator2.AccessibleName = "CommandBarSeparator2"
        Me.CommandBarSeparator2.DisplayName = "Sep2"
        Me.CommandBarSeparator2.Name = "CommandBarSeparator2"
        Me.CommandBarSeparator2.Visibility = Telerik.WinControls.ElementVisibility.Visible
        Me.CommandBarSeparator2.VisibleInOverflowMenu = False
        '
        'timMain
        '
        Me.timMain.Interval = 1000
        '
        'mdiCheckstab
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(1016, 741)
        Me.Controls.Add(Me.RadCommandBar1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "mdiCheckstab"
        Me.Text = "ValdaVo"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.RadCommandBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' WithEvents lets methods with a Handles clause bind to these fields' events, and assigning a
    ''' new object to one of these fields moves those handlers onto the new object.
    ''' </summary>
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents RadCommandBar1 As Telerik.WinControls.UI.RadCommandBar
    Friend WithEvents CommandBarRowElement1 As Telerik.WinControls.UI.CommandBarRowElement
    Friend WithEvents seMainBar As Telerik.WinControls.UI.CommandBarStripElement
    ''' <summary>
    ''' The drop-down holds the six language items. Its Text starts as English, matching
    ''' rmbiEnglish, so the caption has to be kept in step by hand when the selection changes.
    ''' </summary>
    Friend WithEvents ddbLingue As Telerik.WinControls.UI.CommandBarDropDownButton
    Friend WithEvents bProjects As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents bAddDevice As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents bSMTP As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents bArrange As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents CommandBarSeparator1 As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents rmbiDeutsch As Telerik.WinControls.UI.RadMenuButtonItem
    Friend WithEvents rmbiEnglish As Telerik.WinControls.UI.RadMenuButtonItem
    Friend WithEvents rmbiEspanol As Telerik.WinControls.UI.RadMenuButtonItem
    Friend WithEvents rmbiFrancais As Telerik.WinControls.UI.RadMenuButtonItem
    Friend WithEvents rmbiItaliano As Telerik.WinControls.UI.RadMenuButtonItem
    Friend WithEvents rmbiPortugues As Telerik.WinControls.UI.RadMenuButtonItem
    ''' <summary>
    ''' Windows Forms timer, ticking once a second on the UI thread.
    ''' </summary>
    Friend WithEvents timMain As System.Windows.Forms.Timer
    Friend WithEvents bInfo As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents CommandBarSeparator2 As Telerik.WinControls.UI.CommandBarSeparator

    Private m_ChildFormNumber As Integer

    ''' <summary>
    ''' Shared, so every instance of this form sees the same value.
    ''' </summary>
    Public Shared TestIP As String

    Private pr_testThread As Threading.Thread

    Private pr_macSearch As String

    Private pr_macSearched As TeltaVan.Utilities.daCollection

    ''' <summary>
    ''' Both flags start as False, as Boolean fields do, until code assigns them.
    ''' </summary>
    Private pr_closing As Boolean

    Private pr_loading As Boolean

    Private pr_devicesPos As TeltaVan.Utilities.daCollection
    Private pr_devices As TeltaVan.Utilities.daCollection
    Private pr_macDevices As TeltaVan.Utilities.daCollection

    Private pr_dbFunctions As TeltaVan.Devices.Data.daDAQDBSFunctions


    ''' <summary>
    ''' This is the Microsoft.VisualBasic.Collection type, whose indexes start at 1, not 0.
    ''' </summary>
    Private pr_emailsToSend As Collection
    ''' <summary>
    ''' The field starts as Nothing, so the Mutex must be constructed before WaitOne or ReleaseMutex
    ''' is called on it.
    ''' </summary>
    Private pr_emailMutex As Mutex

    Private pr_monitorServiceUrl As String
    ''' <summary>
    ''' The URL starts as Nothing and the flag starts as False until they are assigned.
    ''' </summary>
    Private pr_monitorEnabled As Boolean
    ''' <summary>
    ''' A Mutex is owned by the thread that acquires it and must be released on that same thread, or
    ''' ReleaseMutex throws.
    ''' </summary>
    Private pr_runningMutex As Mutex

    ''' <summary>
    ''' The field stays Nothing until a thread is created and assigned to it.
    ''' </summary>
    Private pr_sendThread As System.Threading.Thread
    Private pr_monitorDataModified As Boolean

    ''' <summary>
    ''' Until it is assigned, this field holds Date.MinValue, so any time span measured from it is
    ''' very large.
    ''' </summary>
    Private pr_lastSendMonitordata As Date

    ''' <summary>
    ''' The count starts at 0, as Integer fields do.
    ''' </summary>
    Private pr_timerCount As Integer

End Class
