Imports System.Net
Imports System.Net.Sockets
Imports Xunit

''' <summary>
''' The e-mail settings window stores the SMTP settings in the database, and a result e-mail sent
''' with them from the projects window reaches an SMTP server on this machine.
''' </summary>
<Collection("ValdaVo database")>
Public Class RfSMTPTests

    ''' <summary>A one-message SMTP server on 127.0.0.1 that keeps what it received.</summary>
    Private Class SmtpSink
        Public Listener As TcpListener
        Public Received As String = ""
        Private ReadOnly pr_thread As Threading.Thread

        Public Sub New()
            ' The settings window keeps the port in a Short: a port below 32768.
            Dim lPort As Integer = 20000 + New Random().Next(10000)
            Do
                Try
                    Listener = New TcpListener(IPAddress.Loopback, lPort)
                    Listener.Start()
                    Exit Do
                Catch ex As SocketException
                    lPort += 1
                End Try
            Loop
            pr_thread = New Threading.Thread(AddressOf prs_serve) With {.IsBackground = True}
            pr_thread.Start()
        End Sub

        Public ReadOnly Property Port As Integer
            Get
                Return CType(Listener.LocalEndpoint, IPEndPoint).Port
            End Get
        End Property

        Private Sub prs_serve()
            Using lClient As TcpClient = Listener.AcceptTcpClient()
                Dim lStream = lClient.GetStream()
                Dim lReader As New IO.StreamReader(lStream)
                Dim lWriter As New IO.StreamWriter(lStream) With {.AutoFlush = True, .NewLine = vbCrLf}
                lWriter.WriteLine("220 sink")
                Dim lData As Boolean = False
                Do
                    Dim lLine As String = lReader.ReadLine()
                    If lLine Is Nothing Then Exit Do
                    If lData Then
                        If lLine = "." Then
                            lData = False
                            lWriter.WriteLine("250 queued")
                        Else
                            Received &= lLine & vbLf
                        End If
                    ElseIf lLine.ToUpper.StartsWith("DATA") Then
                        lData = True
                        lWriter.WriteLine("354 go on")
                    ElseIf lLine.ToUpper.StartsWith("QUIT") Then
                        lWriter.WriteLine("221 bye")
                        Exit Do
                    Else
                        Received &= lLine & vbLf
                        lWriter.WriteLine("250 OK")
                    End If
                Loop
            End Using
            Listener.Stop()
        End Sub

        Public Sub WaitDone()
            pr_thread.Join(10000)
        End Sub
    End Class

    Private Shared Sub prs_set(ByVal pForm As Object, ByVal pControl As String, ByVal pText As String)
        Dim lControl = pForm.GetType().GetProperty(pControl, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(pForm, Nothing)
        CType(lControl, Control).Text = pText
    End Sub

    <Fact>
    Public Sub SavedSmtpSettingsCarryResultEmailToLocalServer()
        TestDatabase.CreateDatabase()
        Dim lSink As New SmtpSink()

        Dim lSmtp As New Global.ValdaVo.RfSMTP()
        lSmtp.Show()
        prs_set(lSmtp, "rtbEmail", "lab@example.org")
        prs_set(lSmtp, "rtbServer", "127.0.0.1")
        prs_set(lSmtp, "rtbPort", CStr(lSink.Port))
        prs_set(lSmtp, "rtbNotifyEmail", "boss@example.org")
        GetType(Global.ValdaVo.RfSMTP).GetMethod("pbAccept_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lSmtp, New Object() {Nothing, EventArgs.Empty})

        ' Read back as the projects window reads them.
        Dim lDb As New TeltaVan.Devices.Data.daDAQDBSFunctions()
        Assert.True(lDb.OpenDB(Global.ValdaVo.SharedFunctions.GetDBPath(), "", "", "", ""))
        Dim lMail As String = "", lServer As String = "", lLogin As String = "", lPwd As String = "", lNotify As String = ""
        Dim lPort As Short = 0
        Dim lSsl As Boolean = True
        lDb.LoadSMTP(lMail, lServer, lLogin, lPwd, lPort, lSsl, lNotify)
        lDb.CloseDB()
        Assert.Equal("lab@example.org", lMail)
        Assert.Equal("127.0.0.1", lServer)
        Assert.Equal(CShort(lSink.Port), lPort)
        Assert.False(lSsl)
        Assert.Equal("boss@example.org", lNotify)

        ' The projects window raises OnEmail; the main window sends it with System.Net.Mail.
        Dim lError As String = Nothing
        Dim lProjects As New Global.ValdaVo.rfProjects()
        AddHandler lProjects.OnEmail, Sub(ByRef pSource As Object, pSubject As String, pBody As String, pAttach() As String, pFrom As String, pFromDisplay As String, pTo As String, pToDisplay As String, pServer As String, pLogin As String, pPwd As String, pPort As String, pSSL As Boolean, pNotify As Boolean)
                                          lError = Global.ValdaVo.mdiCheckstab.SendEmail(pSubject, pBody, pAttach, pFrom, pFromDisplay, pTo, pToDisplay, pServer, pLogin, pPwd, pPort, pSSL)
                                      End Sub
        lProjects.SendEmail("Analysis WINE 12", "<b>Precipitation 120.5</b>", Nothing, lMail, lMail, lNotify, lNotify, lServer, lLogin, lPwd, CStr(lPort), lSsl)
        lSink.WaitDone()

        Assert.Equal("", lError)
        Assert.Contains("RCPT TO:<boss@example.org>", lSink.Received)
        Assert.Contains("MAIL FROM:<lab@example.org>", lSink.Received)
        Assert.Contains("Analysis WINE 12", lSink.Received)
    End Sub

End Class
