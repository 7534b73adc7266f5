<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RfSMTP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RfSMTP))
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        Me.rtbPwd = New Telerik.WinControls.UI.RadTextBox()
        Me.rtbLogin = New Telerik.WinControls.UI.RadTextBox()
        Me.rtbServer = New Telerik.WinControls.UI.RadTextBox()
        Me.rtbEmail = New Telerik.WinControls.UI.RadTextBox()
        Me.rlSmtpPwd = New Telerik.WinControls.UI.RadLabel()
        Me.rlSmtpLogin = New Telerik.WinControls.UI.RadLabel()
        Me.rlSmtpServer = New Telerik.WinControls.UI.RadLabel()
        Me.rlSmtpEmail = New Telerik.WinControls.UI.RadLabel()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.rlEsempioAccount = New Telerik.WinControls.UI.RadLabel()
        Me.rlEsempioServer = New Telerik.WinControls.UI.RadLabel()
        Me.rlEsempioLogin = New Telerik.WinControls.UI.RadLabel()
        Me.rcbSSL = New Telerik.WinControls.UI.RadCheckBox()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.rtbNotifyEmail = New Telerik.WinControls.UI.RadTextBox()
        Me.rlNotifyEmail = New Telerik.WinControls.UI.RadLabel()
        Me.rtbPort = New Telerik.WinControls.UI.RadTextBox()
        Me.rlSMTPPort = New Telerik.WinControls.UI.RadLabel()
        CType(Me.rtbPwd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbServer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlSmtpPwd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlSmtpLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlSmtpServer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlSmtpEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlEsempioAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlEsempioServer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlEsempioLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcbSSL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbNotifyEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlNotifyEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlSMTPPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rtbPwd
        '
        resources.ApplyResources(Me.rtbPwd, "rtbPwd")
        Me.rtbPwd.Name = "rtbPwd"
        Me.rtbPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.rtbPwd.RootElement.AccessibleDescription = resources.GetString("rtbPwd.RootElement.AccessibleDescription")
        Me.rtbPwd.RootElement.AccessibleName = resources.GetString("rtbPwd.RootElement.AccessibleName")
        Me.rtbPwd.RootElement.Alignment = CType(resources.GetObject("rtbPwd.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbPwd.RootElement.AngleTransform = CType(resources.GetObject("rtbPwd.RootElement.AngleTransform"), Single)
        Me.rtbPwd.RootElement.FlipText = CType(resources.GetObject("rtbPwd.RootElement.FlipText"), Boolean)
        Me.rtbPwd.RootElement.Margin = CType(resources.GetObject("rtbPwd.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbPwd.RootElement.Text = resources.GetString("rtbPwd.RootElement.Text")
        Me.rtbPwd.RootElement.TextOrientation = CType(resources.GetObject("rtbPwd.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbPwd.TabStop = False
        Me.rtbPwd.ThemeName = "Office2010Black"
        '
        'rtbLogin
        '
        resources.ApplyResources(Me.rtbLogin, "rtbLogin")
        Me.rtbLogin.Name = "rtbLogin"
        Me.rtbLogin.RootElement.AccessibleDescription = resources.GetString("rtbLogin.RootElement.AccessibleDescription")
        Me.rtbLogin.RootElement.AccessibleName = resources.GetString("rtbLogin.RootElement.AccessibleName")
        Me.rtbLogin.RootElement.Alignment = CType(resources.GetObject("rtbLogin.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbLogin.RootElement.AngleTransform = CType(resources.GetObject("rtbLogin.RootElement.AngleTransform"), Single)
        Me.rtbLogin.RootElement.FlipText = CType(resources.GetObject("rtbLogin.RootElement.FlipText"), Boolean)
        Me.rtbLogin.RootElement.Margin = CType(resources.GetObject("rtbLogin.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbLogin.RootElement.Text = resources.GetString("rtbLogin.RootElement.Text")
        Me.rtbLogin.RootElement.TextOrientation = CType(resources.GetObject("rtbLogin.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbLogin.TabStop = False
        Me.rtbLogin.ThemeName = "Office2010Black"
        '
        'rtbServer
        '
        resources.ApplyResources(Me.rtbServer, "rtbServer")
        Me.rtbServer.Name = "rtbServer"
        Me.rtbServer.RootElement.AccessibleDescription = resources.GetString("rtbServer.RootElement.AccessibleDescription")
        Me.rtbServer.RootElement.AccessibleName = resources.GetString("rtbServer.RootElement.AccessibleName")
        Me.rtbServer.RootElement.Alignment = CType(resources.GetObject("rtbServer.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbServer.RootElement.AngleTransform = CType(resources.GetObject("rtbServer.RootElement.AngleTransform"), Single)
        Me.rtbServer.RootElement.FlipText = CType(resources.GetObject("rtbServer.RootElement.FlipText"), Boolean)
        Me.rtbServer.RootElement.Margin = CType(resources.GetObject("rtbServer.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbServer.RootElement.Text = resources.GetString("rtbServer.RootElement.Text")
        Me.rtbServer.RootElement.TextOrientation = CType(resources.GetObject("rtbServer.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbServer.TabStop = False
        Me.rtbServer.ThemeName = "Office2010Black"
        '
        'rtbEmail
        '
        resources.ApplyResources(Me.rtbEmail, "rtbEmail")
        Me.rtbEmail.Name = "rtbEmail"
        Me.rtbEmail.RootElement.AccessibleDescription = resources.GetString("rtbEmail.RootElement.AccessibleDescription")
        Me.rtbEmail.RootElement.AccessibleName = resources.GetString("rtbEmail.RootElement.AccessibleName")
        Me.rtbEmail.RootElement.Alignment = CType(resources.GetObject("rtbEmail.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbEmail.RootElement.AngleTransform = CType(resources.GetObject("rtbEmail.RootElement.AngleTransform"), Single)
        Me.rtbEmail.RootElement.FlipText = CType(resources.GetObject("rtbEmail.RootElement.FlipText"), Boolean)
        Me.rtbEmail.RootElement.Margin = CType(resources.GetObject("rtbEmail.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbEmail.RootElement.Text = resources.GetString("rtbEmail.RootElement.Text")
        Me.rtbEmail.RootElement.TextOrientation = CType(resources.GetObject("rtbEmail.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbEmail.TabStop = False
        Me.rtbEmail.ThemeName = "Office2010Black"
        '
        'rlSmtpPwd
        '
        resources.ApplyResources(Me.rlSmtpPwd, "rlSmtpPwd")
        Me.rlSmtpPwd.Name = "rlSmtpPwd"
        Me.rlSmtpPwd.RootElement.AccessibleDescription = resources.GetString("rlSmtpPwd.RootElement.AccessibleDescription")
        Me.rlSmtpPwd.RootElement.AccessibleName = resources.GetString("rlSmtpPwd.RootElement.AccessibleName")
        Me.rlSmtpPwd.RootElement.Alignment = CType(resources.GetObject("rlSmtpPwd.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlSmtpPwd.RootElement.AngleTransform = CType(resources.GetObject("rlSmtpPwd.RootElement.AngleTransform"), Single)
        Me.rlSmtpPwd.RootElement.FlipText = CType(resources.GetObject("rlSmtpPwd.RootElement.FlipText"), Boolean)
        Me.rlSmtpPwd.RootElement.Margin = CType(resources.GetObject("rlSmtpPwd.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlSmtpPwd.RootElement.Text = resources.GetString("rlSmtpPwd.RootElement.Text")
        Me.rlSmtpPwd.RootElement.TextOrientation = CType(resources.GetObject("rlSmtpPwd.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rlSmtpLogin
        '
        resources.ApplyResources(Me.rlSmtpLogin, "rlSmtpLogin")
        Me.rlSmtpLogin.Name = "rlSmtpLogin"
        Me.rlSmtpLogin.RootElement.AccessibleDescription = resources.GetString("rlSmtpLogin.RootElement.AccessibleDescription")
        Me.rlSmtpLogin.RootElement.AccessibleName = resources.GetString("rlSmtpLogin.RootElement.AccessibleName")
        Me.rlSmtpLogin.RootElement.Alignment = CType(resources.GetObject("rlSmtpLogin.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlSmtpLogin.RootElement.AngleTransform = CType(resources.GetObject("rlSmtpLogin.RootElement.AngleTransform"), Single)
        Me.rlSmtpLogin.RootElement.FlipText = CType(resources.GetObject("rlSmtpLogin.RootElement.FlipText"), Boolean)
        Me.rlSmtpLogin.RootElement.Margin = CType(resources.GetObject("rlSmtpLogin.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlSmtpLogin.RootElement.Text = resources.GetString("rlSmtpLogin.RootElement.Text")
        Me.rlSmtpLogin.RootElement.TextOrientation = CType(resources.GetObject("rlSmtpLogin.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rlSmtpServer
        '
        resources.ApplyResources(Me.rlSmtpServer, "rlSmtpServer")
        Me.rlSmtpServer.Name = "rlSmtpServer"
        Me.rlSmtpServer.RootElement.AccessibleDescription = resources.GetString("rlSmtpServer.RootElement.AccessibleDescription")
        Me.rlSmtpServer.RootElement.AccessibleName = resources.GetString("rlSmtpServer.RootElement.AccessibleName")
        Me.rlSmtpServer.RootElement.Alignment = CType(resources.GetObject("rlSmtpServer.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlSmtpServer.RootElement.AngleTransform = CType(resources.GetObject("rlSmtpServer.RootElement.AngleTransform"), Single)
        Me.rlSmtpServer.RootElement.FlipText = CType(resources.GetObject("rlSmtpServer.RootElement.FlipText"), Boolean)
        Me.rlSmtpServer.RootElement.Margin = CType(resources.GetObject("rlSmtpServer.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlSmtpServer.RootElement.Text = resources.GetString("rlSmtpServer.RootElement.Text")
        Me.rlSmtpServer.RootElement.TextOrientation = CType(resources.GetObject("rlSmtpServer.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rlSmtpEmail
        '
        resources.ApplyResources(Me.rlSmtpEmail, "rlSmtpEmail")
        Me.rlSmtpEmail.Name = "rlSmtpEmail"
        Me.rlSmtpEmail.RootElement.AccessibleDescription = resources.GetString("rlSmtpEmail.RootElement.AccessibleDescription")
        Me.rlSmtpEmail.RootElement.AccessibleName = resources.GetString("rlSmtpEmail.RootElement.AccessibleName")
        Me.rlSmtpEmail.RootElement.Alignment = CType(resources.GetObject("rlSmtpEmail.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlSmtpEmail.RootElement.AngleTransform = CType(resources.GetObject("rlSmtpEmail.RootElement.AngleTransform"), Single)
        Me.rlSmtpEmail.RootElement.FlipText = CType(resources.GetObject("rlSmtpEmail.RootElement.FlipText"), Boolean)
        Me.rlSmtpEmail.RootElement.Margin = CType(resources.GetObject("rlSmtpEmail.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlSmtpEmail.RootElement.Text = resources.GetString("rlSmtpEmail.RootElement.Text")
        Me.rlSmtpEmail.RootElement.TextOrientation = CType(resources.GetObject("rlSmtpEmail.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'pbCancel
        '
        Me.pbCancel.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.pbCancel, "pbCancel")
        Me.pbCancel.Name = "pbCancel"
        Me.pbCancel.TabStop = False
        '
        'pbAccept
        '
        Me.pbAccept.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.pbAccept, "pbAccept")
        Me.pbAccept.Name = "pbAccept"
        Me.pbAccept.TabStop = False
        '
        'rlEsempioAccount
        '
        resources.ApplyResources(Me.rlEsempioAccount, "rlEsempioAccount")
        Me.rlEsempioAccount.Name = "rlEsempioAccount"
        Me.rlEsempioAccount.RootElement.AccessibleDescription = resources.GetString("rlEsempioAccount.RootElement.AccessibleDescription")
        Me.rlEsempioAccount.RootElement.AccessibleName = resources.GetString("rlEsempioAccount.RootElement.AccessibleName")
        Me.rlEsempioAccount.RootElement.Alignment = CType(resources.GetObject("rlEsempioAccount.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlEsempioAccount.RootElement.AngleTransform = CType(resources.GetObject("rlEsempioAccount.RootElement.AngleTransform"), Single)
        Me.rlEsempioAccount.RootElement.FlipText = CType(resources.GetObject("rlEsempioAccount.RootElement.FlipText"), Boolean)
        Me.rlEsempioAccount.RootElement.Margin = CType(resources.GetObject("rlEsempioAccount.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlEsempioAccount.RootElement.Text = resources.GetString("rlEsempioAccount.RootElement.Text")
        Me.rlEsempioAccount.RootElement.TextOrientation = CType(resources.GetObject("rlEsempioAccount.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rlEsempioServer
        '
        resources.ApplyResources(Me.rlEsempioServer, "rlEsempioServer")
        Me.rlEsempioServer.Name = "rlEsempioServer"
        Me.rlEsempioServer.RootElement.AccessibleDescription = resources.GetString("rlEsempioServer.RootElement.AccessibleDescription")
        Me.rlEsempioServer.RootElement.AccessibleName = resources.GetString("rlEsempioServer.RootElement.AccessibleName")
        Me.rlEsempioServer.RootElement.Alignment = CType(resources.GetObject("rlEsempioServer.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlEsempioServer.RootElement.AngleTransform = CType(resources.GetObject("rlEsempioServer.RootElement.AngleTransform"), Single)
        Me.rlEsempioServer.RootElement.FlipText = CType(resources.GetObject("rlEsempioServer.RootElement.FlipText"), Boolean)
        Me.rlEsempioServer.RootElement.Margin = CType(resources.GetObject("rlEsempioServer.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlEsempioServer.RootElement.Text = resources.GetString("rlEsempioServer.RootElement.Text")
        Me.rlEsempioServer.RootElement.TextOrientation = CType(resources.GetObject("rlEsempioServer.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rlEsempioLogin
        '
        resources.ApplyResources(Me.rlEsempioLogin, "rlEsempioLogin")
        Me.rlEsempioLogin.Name = "rlEsempioLogin"
        Me.rlEsempioLogin.RootElement.AccessibleDescription = resources.GetString("rlEsempioLogin.RootElement.AccessibleDescription")
        Me.rlEsempioLogin.RootElement.AccessibleName = resources.GetString("rlEsempioLogin.RootElement.AccessibleName")
        Me.rlEsempioLogin.RootElement.Alignment = CType(resources.GetObject("rlEsempioLogin.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlEsempioLogin.RootElement.AngleTransform = CType(resources.GetObject("rlEsempioLogin.RootElement.AngleTransform"), Single)
        Me.rlEsempioLogin.RootElement.FlipText = CType(resources.GetObject("rlEsempioLogin.RootElement.FlipText"), Boolean)
        Me.rlEsempioLogin.RootElement.Margin = CType(resources.GetObject("rlEsempioLogin.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlEsempioLogin.RootElement.Text = resources.GetString("rlEsempioLogin.RootElement.Text")
        Me.rlEsempioLogin.RootElement.TextOrientation = CType(resources.GetObject("rlEsempioLogin.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rcbSSL
        '
        resources.ApplyResources(Me.rcbSSL, "rcbSSL")
        Me.rcbSSL.CheckAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.rcbSSL.Name = "rcbSSL"
        Me.rcbSSL.RootElement.AccessibleDescription = resources.GetString("rcbSSL.RootElement.AccessibleDescription")
        Me.rcbSSL.RootElement.AccessibleName = resources.GetString("rcbSSL.RootElement.AccessibleName")
        Me.rcbSSL.RootElement.Alignment = CType(resources.GetObject("rcbSSL.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rcbSSL.RootElement.AngleTransform = CType(resources.GetObject("rcbSSL.RootElement.AngleTransform"), Single)
        Me.rcbSSL.RootElement.FlipText = CType(resources.GetObject("rcbSSL.RootElement.FlipText"), Boolean)
        Me.rcbSSL.RootElement.Margin = CType(resources.GetObject("rcbSSL.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rcbSSL.RootElement.Text = resources.GetString("rcbSSL.RootElement.Text")
        Me.rcbSSL.RootElement.TextOrientation = CType(resources.GetObject("rcbSSL.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'RadLabel1
        '
        resources.ApplyResources(Me.RadLabel1, "RadLabel1")
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.RootElement.AccessibleDescription = resources.GetString("RadLabel1.RootElement.AccessibleDescription")
        Me.RadLabel1.RootElement.AccessibleName = resources.GetString("RadLabel1.RootElement.AccessibleName")
        Me.RadLabel1.RootElement.Alignment = CType(resources.GetObject("RadLabel1.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.RadLabel1.RootElement.AngleTransform = CType(resources.GetObject("RadLabel1.RootElement.AngleTransform"), Single)
        Me.RadLabel1.RootElement.FlipText = CType(resources.GetObject("RadLabel1.RootElement.FlipText"), Boolean)
        Me.RadLabel1.RootElement.Margin = CType(resources.GetObject("RadLabel1.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.RadLabel1.RootElement.Text = resources.GetString("RadLabel1.RootElement.Text")
        Me.RadLabel1.RootElement.TextOrientation = CType(resources.GetObject("RadLabel1.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rtbNotifyEmail
        '
        resources.ApplyResources(Me.rtbNotifyEmail, "rtbNotifyEmail")
        Me.rtbNotifyEmail.Name = "rtbNotifyEmail"
        Me.rtbNotifyEmail.RootElement.AccessibleDescription = resources.GetString("rtbNotifyEmail.RootElement.AccessibleDescription")
        Me.rtbNotifyEmail.RootElement.AccessibleName = resources.GetString("rtbNotifyEmail.RootElement.AccessibleName")
        Me.rtbNotifyEmail.RootElement.Alignment = CType(resources.GetObject("rtbNotifyEmail.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbNotifyEmail.RootElement.AngleTransform = CType(resources.GetObject("rtbNotifyEmail.RootElement.AngleTransform"), Single)
        Me.rtbNotifyEmail.RootElement.FlipText = CType(resources.GetObject("rtbNotifyEmail.RootElement.FlipText"), Boolean)
        Me.rtbNotifyEmail.RootElement.Margin = CType(resources.GetObject("rtbNotifyEmail.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbNotifyEmail.RootElement.Text = resources.GetString("rtbNotifyEmail.RootElement.Text")
        Me.rtbNotifyEmail.RootElement.TextOrientation = CType(resources.GetObject("rtbNotifyEmail.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbNotifyEmail.TabStop = False
        Me.rtbNotifyEmail.ThemeName = "Office2010Black"
        '
        'rlNotifyEmail
        '
        resources.ApplyResources(Me.rlNotifyEmail, "rlNotifyEmail")
        Me.rlNotifyEmail.Name = "rlNotifyEmail"
        Me.rlNotifyEmail.RootElement.AccessibleDescription = resources.GetString("rlNotifyEmail.RootElement.AccessibleDescription")
        Me.rlNotifyEmail.RootElement.AccessibleName = resources.GetString("rlNotifyEmail.RootElement.AccessibleName")
        Me.rlNotifyEmail.RootElement.Alignment = CType(resources.GetObject("rlNotifyEmail.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlNotifyEmail.RootElement.AngleTransform = CType(resources.GetObject("rlNotifyEmail.RootElement.AngleTransform"), Single)
        Me.rlNotifyEmail.RootElement.FlipText = CType(resources.GetObject("rlNotifyEmail.RootElement.FlipText"), Boolean)
        Me.rlNotifyEmail.RootElement.Margin = CType(resources.GetObject("rlNotifyEmail.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlNotifyEmail.RootElement.Text = resources.GetString("rlNotifyEmail.RootElement.Text")
        Me.rlNotifyEmail.RootElement.TextOrientation = CType(resources.GetObject("rlNotifyEmail.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rtbPort
        '
        resources.ApplyResources(Me.rtbPort, "rtbPort")
        Me.rtbPort.Name = "rtbPort"
        Me.rtbPort.RootElement.AccessibleDescription = resources.GetString("RadTextBox1.RootElement.AccessibleDescription")
        Me.rtbPort.RootElement.AccessibleName = resources.GetString("RadTextBox1.RootElement.AccessibleName")
        Me.rtbPort.RootElement.Alignment = CType(resources.GetObject("RadTextBox1.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbPort.RootElement.AngleTransform = CType(resources.GetObject("RadTextBox1.RootElement.AngleTransform"), Single)
        Me.rtbPort.RootElement.FlipText = CType(resources.GetObject("RadTextBox1.RootElement.FlipText"), Boolean)
        Me.rtbPort.RootElement.Margin = CType(resources.GetObject("RadTextBox1.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbPort.RootElement.Text = resources.GetString("RadTextBox1.RootElement.Text")
        Me.rtbPort.RootElement.TextOrientation = CType(resources.GetObject("RadTextBox1.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbPort.TabStop = False
        Me.rtbPort.ThemeName = "Office2010Black"
        '
        'rlSMTPPort
        '
        resources.ApplyResources(Me.rlSMTPPort, "rlSMTPPort")
        Me.rlSMTPPort.Name = "rlSMTPPort"
        Me.rlSMTPPort.RootElement.AccessibleDescription = resources.GetString("RadLabel2.RootElement.AccessibleDescription")
        Me.rlSMTPPort.RootElement.AccessibleName = resources.GetString("RadLabel2.RootElement.AccessibleName")
        Me.rlSMTPPort.RootElement.Alignment = CType(resources.GetObject("RadLabel2.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlSMTPPort.RootElement.AngleTransform = CType(resources.GetObject("RadLabel2.RootElement.AngleTransform"), Single)
        Me.rlSMTPPort.RootElement.FlipText = CType(resources.GetObject("RadLabel2.RootElement.FlipText"), Boolean)
        Me.rlSMTPPort.RootElement.Margin = CType(resources.GetObject("RadLabel2.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlSMTPPort.RootElement.Text = resources.GetString("RadLabel2.RootElement.Text")
        Me.rlSMTPPort.RootElement.TextOrientation = CType(resources.GetObject("RadLabel2.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'RfSMTP
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ControlBox = False
        Me.Controls.Add(Me.rtbPort)
        Me.Controls.Add(Me.rlSMTPPort)
        Me.Controls.Add(Me.rtbNotifyEmail)
        Me.Controls.Add(Me.rlNotifyEmail)
        Me.Controls.Add(Me.rcbSSL)
        Me.Controls.Add(Me.pbCancel)
        Me.Controls.Add(Me.pbAccept)
        Me.Controls.Add(Me.rtbPwd)
        Me.Controls.Add(Me.rtbLogin)
        Me.Controls.Add(Me.rtbServer)
        Me.Controls.Add(Me.rtbEmail)
        Me.Controls.Add(Me.rlSmtpPwd)
        Me.Controls.Add(Me.rlSmtpLogin)
        Me.Controls.Add(Me.rlSmtpServer)
        Me.Controls.Add(Me.rlSmtpEmail)
        Me.Controls.Add(Me.rlEsempioLogin)
        Me.Controls.Add(Me.rlEsempioServer)
        Me.Controls.Add(Me.rlEsempioAccount)
        Me.Controls.Add(Me.RadLabel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "RfSMTP"
        Me.RootElement.AccessibleDescription = resources.GetString("RfSMTP.RootElement.AccessibleDescription")
        Me.RootElement.AccessibleName = resources.GetString("RfSMTP.RootElement.AccessibleName")
        Me.RootElement.Alignment = CType(resources.GetObject("RfSMTP.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.RootElement.AngleTransform = CType(resources.GetObject("RfSMTP.RootElement.AngleTransform"), Single)
        Me.RootElement.ApplyShapeToControl = True
        Me.RootElement.FlipText = CType(resources.GetObject("RfSMTP.RootElement.FlipText"), Boolean)
        Me.RootElement.Margin = CType(resources.GetObject("RfSMTP.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.RootElement.Text = resources.GetString("RfSMTP.RootElement.Text")
        Me.RootElement.TextOrientation = CType(resources.GetObject("RfSMTP.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.ThemeName = "Office2010Black"
        CType(Me.rtbPwd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbLogin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbServer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlSmtpPwd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlSmtpLogin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlSmtpServer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlSmtpEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlEsempioAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlEsempioServer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlEsempioLogin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcbSSL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbNotifyEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlNotifyEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlSMTPPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents rtbPwd As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbLogin As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbServer As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbEmail As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rlSmtpPwd As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlSmtpLogin As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlSmtpServer As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlSmtpEmail As Telerik.WinControls.UI.RadLabel
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents rlEsempioAccount As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlEsempioLogin As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlEsempioServer As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rcbSSL As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtbNotifyEmail As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rlNotifyEmail As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtbPort As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rlSMTPPort As Telerik.WinControls.UI.RadLabel
End Class
