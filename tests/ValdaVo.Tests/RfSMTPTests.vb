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
        ''' <summary>
        ''' Public so that Port can read the endpoint the listener actually bound to.
        ''' </summary>
        Public Listener As TcpListener
        ''' <summary>
        ''' Accumulates every command and body line the client sent, each ended with a line feed;
        ''' the server thread writes it, and the test reads it only after WaitDone.
        ''' </summary>
        Public Received As String = ""
        Private ReadOnly pr_thread As Threading.Thread

        ''' <summary>
        ''' Picks a random start port between 20000 and 29999, then binds the listener and starts
        ''' the thread that serves one session.
        ''' </summary>
        Public Sub New()
            ' The settings window keeps the port in a Short: a port below 32768.
            Dim lPort As Integer = 20000 + New Random().Next(10000)
            ' A port already in use raises SocketException and the next port is tried, until Start
            ' succeeds.
            Do
                Try
                    Listener = New TcpListener(IPAddress.Loopback, lPort)
                    Listener.Start()
                    Exit Do
                Catch ex As SocketException
                    lPort += 1
                End Try
            Loop
            ' A background thread, so a session that never comes does not keep the test process
            ' alive.
            pr_thread = New Threading.Thread(AddressOf prs_serve) With {.IsBackground = True}
            pr_thread.Start()
        End Sub

        Public ReadOnly Property Port As Integer
            Get
                ' This is the port that Start bound, which is the last lPort tried.
                Return CType(Listener.LocalEndpoint, IPEndPoint).Port
            End Get
        End Property

        ''' <summary>
        ''' Serves a single client: it greets with 220, answers 354 to DATA and 250 when the body
        ''' ends, answers 221 to QUIT, and replies 250 OK to every other line.
        ''' </summary>
        Private Sub prs_serve()
            Using lClient As TcpClient = Listener.AcceptTcpClient()
                Dim lStream = lClient.GetStream()
                Dim lReader As New IO.StreamReader(lStream)
                Dim lWriter As New IO.StreamWriter(lStream) With {.AutoFlush = True, .NewLine = vbCrLf}
                lWriter.WriteLine("220 sink")
                ' True while the lines of the message body are read after DATA.
                Dim lData As Boolean = False
                Do
                    Dim lLine As String = lReader.ReadLine()
                    If lLine Is Nothing Then Exit Do
                    If lData Then
                        ' A line holding only a dot ends the body; any other body line is kept as
                        ' sent.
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
                        ' Commands other than DATA and QUIT, such as the sender and recipient
                        ' lines, are recorded and answered with 250 OK whatever they say.
                        Received &= lLine & vbLf
                        lWriter.WriteLine("250 OK")
                    End If
                Loop
            End Using
            ' The listener stops once the one session is over, so no second client is accepted and
            ' the port is freed.
            Listener.Stop()
        End Sub

        Public Sub WaitDone()
            ' Waits at most 10 seconds; if no e-mail arrives, the test carries on and fails on its
            ' assertions instead of hanging.
            pr_thread.Join(10000)
        End Sub
    End Class

    ''' <summary>
    ''' In VB, controls declared WithEvents are exposed as properties, so the form's controls are
    ''' reached as non-public instance properties.
    ''' </summary>
    Private Shared Function prf_member(ByVal pForm As Object, ByVal pName As String) As Object
        Return pForm.GetType().GetProperty(pName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(pForm, Nothing)
    End Function

    ''' <summary>
    ''' Calls a non-public instance method by name; event handlers are passed a null sender and
    ''' EventArgs.Empty by the callers.
    ''' </summary>
    Private Shared Sub prs_invoke(ByVal pForm As Object, ByVal pMethod As String, ParamArray pArgs() As Object)
        pForm.GetType().GetMethod(pMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pForm, pArgs)
    End Sub

    ''' <summary>
    ''' The grid gets its rows while window messages are processed, so this pumps DoEvents for up to
    ''' 10 seconds until it holds at least one row.
    ''' </summary>
    Private Shared Sub prs_waitRows(ByVal pGrid As Telerik.WinControls.UI.RadGridView)
        Dim lWait As Date = Now.AddSeconds(10)
        Do While pGrid.Rows.Count = 0 AndAlso Now < lWait
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    <Fact>
    Public Sub SavedSmtpSettingsCarryResultEmailToLocalServer()
        Dim lDB As String = TestDatabase.CreateDatabase()
        TestDatabase.AddAnalysis(lDB, "CELLAR 7", "WINE 12", "MCL", 1500D, 120.5D)
        Dim lSink As New SmtpSink()

        ' The e-mail settings window stores the sender and the server.
        Dim lSmtp As New Global.ValdaVo.RfSMTP()
        lSmtp.Show()
        ' The settings are typed into the window's text boxes, as a user would enter them.
        CType(prf_member(lSmtp, "rtbEmail"), Control).Text = "lab@example.org"
        CType(prf_member(lSmtp, "rtbServer"), Control).Text = "127.0.0.1"
        CType(prf_member(lSmtp, "rtbLogin"), Control).Text = "lab"
        CType(prf_member(lSmtp, "rtbPwd"), Control).Text = "secret"
        CType(prf_member(lSmtp, "rtbPort"), Control).Text = CStr(lSink.Port)
        ' Accept stores the settings in the database, where the projects window later reads them
        ' for its e-mail.
        prs_invoke(lSmtp, "pbAccept_Click", Nothing, EventArgs.Empty)

        ' The projects window mails the analysis in its graph; the main window sends it.
        Dim lError As String = Nothing
        Dim lProjects As New Global.ValdaVo.rfProjects()
        ' The handler passes the e-mail's fields straight to SendEmail on the main window type;
        ' the text it returns is kept in lError and must be empty.
        AddHandler lProjects.OnEmail, Sub(ByRef pSource As Object, pSubject As String, pBody As String, pAttach() As String, pFrom As String, pFromDisplay As String, pTo As String, pToDisplay As String, pServer As String, pLogin As String, pPwd As String, pPort As String, pSSL As Boolean, pNotify As Boolean)
                                          lError = Global.ValdaVo.mdiCheckstab.SendEmail(pSubject, pBody, pAttach, pFrom, pFromDisplay, pTo, pToDisplay, pServer, pLogin, pPwd, pPort, pSSL)
                                      End Sub
        lProjects.Show()
        Dim lProjectGrid = CType(prf_member(lProjects, "rgvProjects"), Telerik.WinControls.UI.RadGridView)
        Dim lAnalysisGrid = CType(prf_member(lProjects, "rgvAnalysis"), Telerik.WinControls.UI.RadGridView)
        prs_waitRows(lProjectGrid)
        ' Selecting the first project is what loads its analyses into the second grid.
        lProjectGrid.Rows(0).IsSelected = True
        prs_waitRows(lAnalysisGrid)
        ' Ticking the graphic cell and refreshing puts the analysis into the graph before the
        ' e-mail is built.
        lAnalysisGrid.Rows(0).Cells("graphic").Value = True
        prs_invoke(lProjects, "prs_graphicRefresh")
        prs_invoke(lProjects, "rbSendEmail_Click", Nothing, EventArgs.Empty)
        ' The recipient choice is passed as parallel arrays of addresses and display names, as the
        ' e-mail list dialog would send it.
        prs_invoke(lProjects, "daqEmails_OnSelect", New String() {"boss@example.org"}, New String() {"Boss"})
        ' The sink thread must finish the whole session before Received is read.
        lSink.WaitDone()
        lProjects.Close()

        Assert.Equal("", lError)
        ' The recorded envelope, the subject line and the PDF attachment's content type show that
        ' the message was built from the saved settings and the analysis.
        Assert.Contains("MAIL FROM:<lab@example.org>", lSink.Received)
        Assert.Contains("RCPT TO:<boss@example.org>", lSink.Received)
        Assert.Contains("Report WINE 12", lSink.Received)
        Assert.Contains("application/pdf", lSink.Received)
    End Sub

    ' A port above the 16-bit range that the settings are stored in is not kept: the window saves
    ' the other settings with the default port and closes.
    <Theory>
    <InlineData("40000")>
    <InlineData("12345678901")>
    Public Sub PortAboveStoredRangeIsSavedAsDefault(ByVal pPort As String)
        Dim lDB As String = TestDatabase.CreateDatabase()
        Dim lSmtp As New Global.ValdaVo.RfSMTP()
        lSmtp.Show()
        CType(prf_member(lSmtp, "rtbServer"), Control).Text = "mail.example.org"
        CType(prf_member(lSmtp, "rtbPort"), Control).Text = pPort
        prs_invoke(lSmtp, "pbAccept_Click", Nothing, EventArgs.Empty)

        ' The window closes after saving, even though the typed port could not be kept.
        Assert.True(lSmtp.IsDisposed)
        Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & lDB)
            conn.Open()
            ' Server and port are joined into one value so one assertion covers both; 25 is stored
            ' for the 40000 case and for the 11-digit case alike.
            Using cmd As New Mono.Data.Sqlite.SqliteCommand("SELECT cfg_smtpserver || ':' || cfg_smtpport FROM configurazione", conn)
                Assert.Equal("mail.example.org:25", CStr(cmd.ExecuteScalar()))
            End Using
        End Using
    End Sub

End Class
