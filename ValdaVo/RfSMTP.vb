' A dialog for editing the SMTP mail settings kept in the device database: on load it opens the
' database and fills its fields from LoadSMTP, and on accept it writes them back through SetSMTP.
' The pr_enabled flag records that the database is open and is cleared just before CloseDB, so
' whichever of accept, cancel or form-closed runs first closes it and the others skip it. The
' picture-box buttons give hover and press colour feedback.
Imports TeltaVan.Devices.Data
Imports System.Windows.Forms

Public Class RfSMTP
    ''' <summary>
    ''' True only between a successful OpenDB and the first CloseDB; it gates loading, saving and
    ''' closing.
    ''' </summary>
    Private pr_enabled As Boolean
    Private pr_dbFunctions As daDAQDBSFunctions

    Private Sub rfSmtp_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim dbPath As String
        Dim mail As String
        Dim server As String
        Dim login As String
        Dim pwd As String
        Dim ssl As Boolean
        Dim port As Short
        Dim notify As String

        dbPath = SharedFunctions.GetDBPath()

        pr_enabled = False        
        pr_dbFunctions = New daDAQDBSFunctions
        ' AreaEnabled is set before OpenDB is called.
        If RabInfo.IsModuleEnabled("magic") = True Then pr_dbFunctions.AreaEnabled = False
        If pr_dbFunctions.OpenDB(dbPath) = True Then pr_enabled = True

        ' Fields are cleared so a failed open leaves the dialog blank; rtbPort is not cleared and
        ' keeps its designer value.
        rtbEmail.Text = ""
        rtbServer.Text = ""
        rtbLogin.Text = ""
        rtbPwd.Text = "" 
        rcbSSL.Checked = False
        rtbNotifyEmail.Text = ""

        If pr_enabled = True Then
            ' If LoadSMTP leaves an argument unchanged, its field shows this seed value, so the
            ' port shows 25.
            mail = ""
            server = ""
            login = ""
            pwd = ""
            ssl = False
            port = 25
            notify = ""

            pr_dbFunctions.LoadSMTP(mail, server, login, pwd, port, ssl, notify)

            rtbEmail.Text = mail
            rtbServer.Text = server
            rtbLogin.Text = login
            rtbPwd.Text = pwd            
            rcbSSL.Checked = ssl
            ' The Short port becomes text by implicit conversion, e.g. 587 shows as "587".
            rtbPort.Text = port
            rtbNotifyEmail.Text = notify
        End If
    End Sub

    ''' <summary>
    ''' Idle is WhiteSmoke, hover is Silver and pressed is LightGray; MouseUp goes back to Silver
    ''' because the pointer is still over the button.
    ''' </summary>
    Private Sub pbAccept_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseDown
        pbAccept.BackColor = Color.LightGray
    End Sub
    Private Sub pbAccept_MouseEnter(sender As System.Object, e As System.EventArgs) Handles pbAccept.MouseEnter
        pbAccept.BackColor = Color.Silver
    End Sub
    Private Sub pbAccept_MouseLeave(sender As System.Object, e As System.EventArgs) Handles pbAccept.MouseLeave
        pbAccept.BackColor = Color.WhiteSmoke
    End Sub
    Private Sub pbAccept_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp
        pbAccept.BackColor = Color.Silver
    End Sub

    Private Sub pbCancel_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseDown
        pbCancel.BackColor = Color.LightGray
    End Sub
    Private Sub pbCancel_MouseEnter(sender As System.Object, e As System.EventArgs) Handles pbCancel.MouseEnter
        pbCancel.BackColor = Color.Silver
    End Sub
    Private Sub pbCancel_MouseLeave(sender As System.Object, e As System.EventArgs) Handles pbCancel.MouseLeave
        pbCancel.BackColor = Color.WhiteSmoke
    End Sub
    Private Sub pbCancel_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseUp
        pbCancel.BackColor = Color.Silver
    End Sub

    ''' <summary>
    ''' The tooltips are set after InitializeComponent, which creates ttMain and the buttons.
    ''' </summary>
    Public Sub New()

        ' La chiamata è richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        ttMain.SetToolTip(pbCancel, My.Resources.NP_ttMainSetToolTipCancel)
        ttMain.SetToolTip(pbAccept, My.Resources.NP_ttMainSetToolTipConfigure)

    End Sub

    Private Sub pbAccept_Click(sender As System.Object, e As System.EventArgs) Handles pbAccept.Click
        If pr_enabled = True Then
            Dim port As Short

            ' A typed port is kept only when it is numeric, from 25 up to the 16-bit maximum the
            ' settings are stored in (32767); otherwise the default for the encryption choice is
            ' saved, 465 with SSL and 25 without.
            If rtbPort.Text > "" AndAlso IsNumeric(rtbPort.Text) AndAlso rtbPort.Text >= 25 AndAlso rtbPort.Text <= Short.MaxValue Then
                ' CInt rounds, so "25.5" saves 26; the range test ensures the value fits the
                ' Short.
                port = CInt(rtbPort.Text)
            Else
                If rcbSSL.Checked = True Then
                    port = 465
                Else
                    port = 25
                End If
            End If

            pr_dbFunctions.SetSMTP(rtbEmail.Text, rtbServer.Text, rtbLogin.Text, rtbPwd.Text, port, rcbSSL.Checked, rtbNotifyEmail.Text)

            ' The flag is cleared first so the FormClosed handler raised by Me.Close does not
            ' close the database again.
            pr_enabled = False
            pr_dbFunctions.CloseDB()
        End If
        ' OK is returned even when the database never opened and nothing was saved.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub pbCancel_Click(sender As System.Object, e As System.EventArgs) Handles pbCancel.Click
        If pr_enabled = True Then
            pr_enabled = False
            pr_dbFunctions.CloseDB()
        End If
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' This covers closing from the title bar or by other means, where neither button handler has
    ''' run.
    ''' </summary>
    Private Sub RfSMTP_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If pr_enabled = True Then
            pr_enabled = False
            pr_dbFunctions.CloseDB()
        End If
    End Sub

    ''' <summary>
    ''' Toggling SSL overwrites any typed port with the default for the new state.
    ''' </summary>
    Private Sub rcbSSL_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbSSL.ToggleStateChanged
        If rcbSSL.Checked = True Then
            rtbPort.Text = "465"
        Else
            rtbPort.Text = "25"
        End If
    End Sub
End Class
