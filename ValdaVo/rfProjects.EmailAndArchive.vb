' Implements the projects form's email, CSV export, search, analysis-info, archive and restore
' commands. Email and CSV share the daqAlertMessage dialog: its Action string tells
' daqAlertMessage_OnYES which confirmation came back. The email flow runs from rbSendEmail_Click,
' which loads and checks the SMTP settings and opens the daqEmails picker, to daqEmails_OnSelect,
' which joins the chosen addresses and calls prs_sendEmail. The archive handlers fill the shared
' pr_archiveFilename, pr_archiveIds and pr_archiveCount fields and then start a worker thread.
' That thread reads those fields, moves each item into the chosen Access file through daAccessOle
' and reports through the progress-form helpers. Restore runs on the calling thread and then
' refreshes the project list.
Imports System.Data.OleDb
Imports DA.Devices.Controls
Imports DA.Controls
Imports DA.Popups
Imports DA.Devices
Imports TeltaVan.Utilities
Imports Telerik.WinControls.UI
Imports TeltaVan.Devices.Data
Imports TeltaVan.DBDrivers
Imports TeltaVan.Devices
Imports ValdaVo.SharedFunctions

Partial Public Class rfProjects
    Inherits Telerik.WinControls.UI.RadForm

#Region "Delegates and Enumerations"

    Private Enum PanelType
        NormalPanel
        GraphicPanel
    End Enum

    ''' <summary>
    ''' Carries everything needed to send one message: subject, body, attachment paths, sender and
    ''' recipient addresses with display names, SMTP server, login, password, port and SSL flag, and
    ''' a notify flag; the source panel is passed ByRef.
    ''' </summary>
    Public Delegate Sub OnEmailEventHandler(ByRef pSourcePanel As Object, ByVal pSubject As String, ByVal pBody As String, _
                                            ByVal pAttachFiles() As String, ByVal pFromEmail As String, _
                                            ByVal pFromDisplay As String, ByVal pToEmail As String, _
                                            ByVal pToDisplay As String, ByVal pSmtpServer As String, _
                                            ByVal pSmtpLogin As String, ByVal pSmtpPwd As String, _
                                            ByVal pSmtpPort As String, ByVal pSmtpSSL As Boolean, _
                                            ByVal pNotify As Boolean)

    ''' <summary>
    ''' These signatures match the calls prs_showProgressForm(message, maximum),
    ''' prs_hideProgressForm(), prs_setProgressFormValue(value) and prs_showprojectsForm() made from
    ''' the archive worker threads.
    ''' </summary>
    Public Delegate Sub ShowProgressFormCallback(ByVal pMsg As String, ByVal pMax As Int32)
    Public Delegate Sub HideProgressFormCallback()
    Public Delegate Sub SetProgressFormValueCallback(ByVal pValue As Int32)
    Public Delegate Sub ShowProjectsFormCallback()

#End Region

#Region "Private Members"

#End Region

#Region "Private Methods"

    Private Sub rbSendEmail_Click(sender As Object, e As EventArgs) Handles rbSendEmail.Click

        ' Nothing is emailed unless the database is enabled and the chart holds at least one
        ' analysis id.
        If Not pr_dbEnabled OrElse udgGrafico.AnalysisIds.Count <= 0 Then Exit Sub

        ' The SMTP fields are reset before LoadSMTP fills them, so values from an earlier click do
        ' not remain if the loader leaves an argument unchanged; the port defaults to 25.
        pr_smtpemail = ""
        pr_smtpserver = ""
        pr_smtplogin = ""
        pr_smtppwd = ""
        pr_smtpssl = False
        pr_smtpport = 25
        pr_notifyemail = ""
        pr_dbFunctions.LoadSMTP(pr_smtpemail, pr_smtpserver, pr_smtplogin, pr_smtppwd, pr_smtpport, pr_smtpssl, pr_notifyemail)
        ' In Visual Basic, a string compared with <= "" is true when it is empty or Nothing, so
        ' each of the sender, server, login and password must be set and the port must be
        ' positive; the notify address is not checked.
        If pr_smtpemail <= "" OrElse pr_smtpserver <= "" OrElse pr_smtplogin <= "" OrElse pr_smtppwd <= "" OrElse pr_smtpport <= 0 Then
            daqAlertMessage.AlertEnabled = False
            daqAlertMessage.YesNo = False
            daqAlertMessage.Message = "WARNING! SET THE EMAIL SENDER CONFIGURATION."
            ' Action is cleared, so a YES from this warning does not match the CSV branch in
            ' daqAlertMessage_OnYES.
            daqAlertMessage.Action = ""
            prs_showDialog(daqAlertMessage)
            Exit Sub
        End If

        daqEmails.MultiSelect = True
        daqEmails.DataSource = pr_dbFunctions.GetEmailsDT()
        Dim pEmailTo As String
        Dim pIsVal As Boolean
        ' The last recipient list is read from the RabInfo settings; when it is absent (pIsVal
        ' False), My.Settings.emailTo is used instead, or an empty string if reading it throws,
        ' and that value is saved back so the next lookup finds it.
        pEmailTo = RabInfo.GetSetting("emailto", pIsVal)
        If Not pIsVal Then
            Try
                pEmailTo = My.Settings.emailTo
            Catch ex As Exception
                pEmailTo = ""
            End Try
            RabInfo.SaveSetting("emailTo", pEmailTo)
        End If
        ' The picker is prefilled only with a non-empty list, and an exception from the EmailTo
        ' setter is ignored so the dialog still opens.
        Try
            If pEmailTo > "" Then
                daqEmails.EmailTo = pEmailTo
            End If
        Catch ex As Exception
        End Try
        prs_showDialog(daqEmails)
    End Sub

    Private Sub daqEmails_OnCancel() Handles daqEmails.OnCancel
        prs_hideDialog(daqEmails)
    End Sub

    ''' <summary>
    ''' Builds a semicolon list with a leading separator, then strips it: {"a@x","b@y"} becomes
    ''' ";a@x;b@y" and then "a@x;b@y". An empty selection leaves pTo empty, so nothing is saved or
    ''' sent.
    ''' </summary>
    Private Sub daqEmails_OnSelect(ByVal pEmail() As String, ByVal pName() As String) Handles daqEmails.OnSelect

        Dim pTo As String = ""
        Dim i As Integer
        For i = 0 To pEmail.Length - 1
            pTo = pTo & ";" & pEmail(i)
        Next i
        ' The address table, possibly edited in the dialog, is written back through SetEmailsDT
        ' before the dialog is hidden.
        Dim pDT As DataTable
        pDT = daqEmails.DataSource
        pr_dbFunctions.SetEmailsDT(pDT)
        daqEmails.DataSource = pDT

        prs_hideDialog(daqEmails)

        If pTo > "" Then
            pTo = pTo.Substring(1)
            ' The list is saved before sending, so rbSendEmail_Click offers it again next time
            ' even if prs_sendEmail fails.
            RabInfo.SaveSetting("emailTo", pTo)
            prs_sendEmail(pTo, True)
        End If
    End Sub

    Private Sub udgGrafico_OnResizeRefresh() Handles udgGrafico.OnResizeRefresh

    End Sub

    ''' <summary>
    ''' Export needs the same preconditions as email. Action "CSV" tags the request, because
    ''' daqAlertMessage is shared and daqAlertMessage_OnYES branches on Action.
    ''' </summary>
    Private Sub rbCSV_Click(sender As Object, e As EventArgs) Handles rbCSV.Click
        If Not pr_dbEnabled OrElse udgGrafico.AnalysisIds.Count <= 0 Then Exit Sub

        daqAlertMessage.AlertEnabled = False
        daqAlertMessage.YesNo = True
        daqAlertMessage.Message = "DO YOU LIKE EXPORT TO CSV ?"
        daqAlertMessage.Action = "CSV"
        prs_showDialog(daqAlertMessage)
    End Sub

    ''' <summary>
    ''' The dialog is hidden first, then the Action set by the caller picks the work; an Action
    ''' other than "CSV" does nothing.
    ''' </summary>
    Private Sub daqAlertMessage_OnYES() Handles daqAlertMessage.OnYES

        prs_hideDialog(daqAlertMessage)

        If daqAlertMessage.Action = "CSV" Then
            Dim pExportPath As String
            Dim i As Integer

            Me.Cursor = Cursors.WaitCursor
            pExportPath = RabInfo.GetExportPath()
            ' The export folder from RabInfo is created when it does not exist, before any file is
            ' written into it.
            If Not IO.Directory.Exists(pExportPath) Then IO.Directory.CreateDirectory(pExportPath)
            ' One CSVExport call per charted analysis, each with a new daDAQDBSFunctions instance
            ' that copies AreaEnabled from pr_dbFunctions.
            For i = 0 To udgGrafico.AnalysisIds.Count - 1
                SharedFunctions.CSVExport(New daDAQDBSFunctions With {.AreaEnabled = pr_dbFunctions.AreaEnabled}, pExportPath, "", udgGrafico.AnalysisIds(i), "", True, True, True, False)
            Next i
            Me.Cursor = Cursors.Default

            Exit Sub
        End If

    End Sub

    Private Sub iInfo_Click(sender As Object, e As EventArgs) Handles iInfo.Click

        ' Only the first selected row's anaId is shown; with no selection the click does nothing.
        If rgvAnalysis.SelectedRows Is Nothing OrElse rgvAnalysis.SelectedRows.Count <= 0 Then Exit Sub

        If pr_dbEnabled Then
            prs_showAnalysisConfiguration(rgvAnalysis.SelectedRows(0).Cells("anaId").Value)
        End If

    End Sub

    Private Sub rbSearch_Click(sender As Object, e As EventArgs) Handles rbSearch.Click

        Dim pRet As DialogResult
        Dim prfTmp As New rfSearch

        ' A cancelled rfSearch aborts. Otherwise pr_searchdata is created on first use, its
        ' SampleName is replaced, and the project list is refreshed with True.
        pRet = prfTmp.ShowDialog()
        If pRet = Windows.Forms.DialogResult.Cancel Then Exit Sub

        If pr_searchdata Is Nothing Then pr_searchdata = New daDAQDBSFunctions.SearchData
        pr_searchdata.SampleName = prfTmp.SampleName

        prs_refreshProjects(True)

    End Sub

    ''' <summary>
    ''' Runs on the thread started by rmiArchiveAnalysis_Click and depends on that handler having
    ''' set pr_archiveFilename, pr_archiveIds and pr_archiveCount first. If the archive cannot be
    ''' opened, it exits before any progress form is shown.
    ''' </summary>
    Private Sub prs_archiveAnalysisThread()
        Dim aCn As Object
        Dim da As New daFunctions
        Dim aol As New daAccessOle
        Try
            aCn = aol.NewConnection()
            aol.OpenConnection(aCn, pr_archiveFilename, "", "", "", "")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure opening archive db " & pr_archiveFilename)
            Exit Sub
        End Try
        ' The progress maximum is the item count, and the value is set to the loop index after
        ' each move, so it reaches count - 1.
        prs_showProgressForm("ARCHIVING ANALYSIS - WAIT PLEASE", pr_archiveCount)
        Dim j As Integer
        Dim pErr As Boolean
        Try
            For j = 0 To pr_archiveCount - 1
                ' A failed move adds to pr_archiveErrorsCount only when MoveAnalysis leaves pErr
                ' False; a failure with pErr True is not counted.
                If Not pr_dbFunctions.MoveAnalysis(pr_archiveIds(j), aol, aCn, pErr) Then
                    If Not pErr Then
                        pr_archiveErrorsCount = pr_archiveErrorsCount + 1
                    End If
                End If
                prs_setProgressFormValue(j)
            Next j
            prs_hideProgressForm()
        Catch ex As Exception
            prs_hideProgressForm()
            aol.CloseConnection(aCn)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure archiving analysis to " & pr_archiveFilename)
            Exit Sub
        End Try
        Try
            aol.CloseConnection(aCn)
        Catch ex As Exception
            prs_hideProgressForm()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure closing archive db")
            Exit Sub
        End Try
        prs_hideProgressForm()
        ' The summary reports successes as count minus errors: 5 ids with 2 counted failures gives
        ' "3 Analysis archived of 5!".
        If pr_archiveErrorsCount > 0 Then
            MsgBox(pr_archiveCount - pr_archiveErrorsCount & " Analysis archived of " & pr_archiveCount & "!", MsgBoxStyle.Information)
        Else
            MsgBox("Analysis archived!", MsgBoxStyle.Information)
        End If
        prs_showprojectsForm()
    End Sub

    Private Sub rmiArchiveAnalysis_Click(sender As Object, e As EventArgs) Handles rmiArchiveAnalysis.Click
        ' The template archive database is expected in the executable's folder; it is copied only
        ' when the chosen target does not exist yet.
        Dim aDb As String = IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "daqArchive.mdb")
        ' The shared counters are reset here because the worker thread reads and increments them.
        pr_archiveCount = 0
        pr_archiveErrorsCount = 0
        If Not rgvAnalysis.SelectedRows Is Nothing AndAlso rgvAnalysis.SelectedRows.Count > 0 Then
            If pr_dbEnabled Then

                Dim aFDialog As New SaveFileDialog

                aFDialog.Filter = "Access files (*.mdb)|*.mdb"
                aFDialog.FilterIndex = 1
                aFDialog.RestoreDirectory = True
                ' With no overwrite prompt, choosing an existing .mdb reuses that file as it is,
                ' and items are moved into it; only a new name gets a fresh copy of the template.
                aFDialog.OverwritePrompt = False
                aFDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments()
                ' The default name is "daq" followed by today's date formatted as yyyyMMdd, with
                ' the .mdb extension.
                aFDialog.FileName = "daq" & Format(Now, "yyyyMMdd") & ".mdb"
                aFDialog.DefaultExt = ".mdb"
                aFDialog.Title = "Archive the analysis to"

                If aFDialog.ShowDialog = DialogResult.OK Then
                    Try
                        If Not IO.File.Exists(aFDialog.FileName) Then
                            If IO.File.Exists(aDb) Then
                                IO.File.Copy(aDb, aFDialog.FileName)
                            Else
                                MsgBox("Source archive db missing", MsgBoxStyle.Critical)
                                Exit Sub
                            End If
                        End If
                        pr_archiveFilename = aFDialog.FileName
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure opening archive db " & aFDialog.FileName)
                        Exit Sub
                    End Try
                    Dim i As Integer
                    Me.Cursor = Cursors.WaitCursor
                    Try
                        ' Rows whose "graphic" cell is true take precedence. Only when none is
                        ' checked are the selected rows archived instead. With 3 checked rows and
                        ' 2 selected, the 3 checked ids are archived; with none checked, the 2
                        ' selected ones.
                        For i = 0 To rgvAnalysis.Rows.Count - 1
                            If CBool(rgvAnalysis.Rows(i).Cells("graphic").Value) Then
                                pr_archiveCount = pr_archiveCount + 1
                            End If
                        Next i
                        If pr_archiveCount = 0 Then
                            For Each Row As GridViewRowInfo In rgvAnalysis.SelectedRows
                                pr_archiveCount = pr_archiveCount + 1
                            Next
                        End If
                        If pr_archiveCount > 0 Then
                            ' ReDim gives indexes 0 to pr_archiveCount, one more slot than needed.
                            ' The count is then reset and rebuilt while the ids are stored, so it
                            ' ends equal to the number of ids filled.
                            ReDim pr_archiveIds(pr_archiveCount)
                            pr_archiveCount = 0
                            For i = 0 To rgvAnalysis.Rows.Count - 1
                                If CBool(rgvAnalysis.Rows(i).Cells("graphic").Value) Then
                                    pr_archiveIds(pr_archiveCount) = rgvAnalysis.Rows(i).Cells("anaId").Value
                                    pr_archiveCount = pr_archiveCount + 1
                                End If
                            Next i
                            If pr_archiveCount = 0 Then
                                For Each Row As GridViewRowInfo In rgvAnalysis.SelectedRows
                                    pr_archiveIds(pr_archiveCount) = Row.Cells("anaId").Value
                                    pr_archiveCount = pr_archiveCount + 1
                                Next
                            End If
                            ' The thread is started and the handler returns at once; the wait
                            ' cursor is restored while archiving still runs in the background.
                            pr_archiveAnalysisThread = New Threading.Thread(AddressOf prs_archiveAnalysisThread)
                            pr_archiveAnalysisThread.Start()
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure archiving analysis to " & aFDialog.FileName)
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End Try

                    Me.Cursor = Cursors.Default

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as prs_archiveAnalysisThread, but for project ids: every false result from
    ''' MoveProject counts as an error, with no error-flag condition.
    ''' </summary>
    Private Sub prs_archiveProjectsThread()
        Dim aCn As Object
        Dim da As New daFunctions
        Dim aol As New daAccessOle
        Try
            aCn = aol.NewConnection()
            aol.OpenConnection(aCn, pr_archiveFilename, "", "", "", "")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure opening archive db " & pr_archiveFilename)
            Exit Sub
        End Try
        prs_showProgressForm("ARCHIVING PROJECTS - WAIT PLEASE", pr_archiveCount)
        Dim j As Integer
        Try
            For j = 0 To pr_archiveCount - 1
                If Not pr_dbFunctions.MoveProject(pr_archiveIds(j), aol, aCn) Then
                    pr_archiveErrorsCount = pr_archiveErrorsCount + 1
                End If
                prs_setProgressFormValue(j)
            Next j
            prs_hideProgressForm()
        Catch ex As Exception
            prs_hideProgressForm()
            aol.CloseConnection(aCn)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure archiving projects to " & pr_archiveFilename)
            Exit Sub
        End Try
        Try
            aol.CloseConnection(aCn)
        Catch ex As Exception
            prs_hideProgressForm()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure closing archive db")
            Exit Sub
        End Try
        prs_hideProgressForm()
        If pr_archiveErrorsCount > 0 Then
            MsgBox(pr_archiveCount - pr_archiveErrorsCount & " Projects archived of " & pr_archiveCount & "!", MsgBoxStyle.Information)
        Else
            MsgBox("Projects archived!", MsgBoxStyle.Information)
        End If
        prs_showprojectsForm()
    End Sub

    Private Sub rmiArchiveProjects_Click(sender As Object, e As EventArgs) Handles rmiArchiveProjects.Click
        Dim da As New daFunctions
        Dim aol As New daAccessOle
        Dim aDb As String = IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "daqArchive.mdb")
        pr_archiveCount = 0
        pr_archiveErrorsCount = 0
        If Not rgvProjects.SelectedRows Is Nothing AndAlso rgvProjects.SelectedRows.Count > 0 Then
            If pr_dbEnabled Then

                Dim aFDialog As New SaveFileDialog

                aFDialog.Filter = "Access files (*.mdb)|*.mdb"
                aFDialog.FilterIndex = 1
                aFDialog.RestoreDirectory = True
                aFDialog.OverwritePrompt = False
                aFDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments()
                aFDialog.FileName = "daq" & Format(Now, "yyyyMMdd") & ".mdb"
                aFDialog.DefaultExt = ".mdb"
                aFDialog.Title = "Archive the projects to"

                If aFDialog.ShowDialog = DialogResult.OK Then
                    Try
                        If Not IO.File.Exists(aFDialog.FileName) Then
                            If IO.File.Exists(aDb) Then
                                IO.File.Copy(aDb, aFDialog.FileName)
                            Else
                                MsgBox("Source archive db missing", MsgBoxStyle.Critical)
                                Exit Sub
                            End If
                        End If
                        pr_archiveFilename = aFDialog.FileName
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure opening archive db " & aFDialog.FileName)
                        Exit Sub
                    End Try
                    Me.Cursor = Cursors.WaitCursor
                    Try
                        ' Rows whose proId is DBNull are skipped both when counting and when
                        ' filling, so the array size and the final count agree.
                        For Each Row As GridViewRowInfo In rgvProjects.SelectedRows
                            If Not IsDBNull(Row.Cells("proId").Value) Then
                                pr_archiveCount = pr_archiveCount + 1
                            End If
                        Next
                        If pr_archiveCount > 0 Then
                            ReDim pr_archiveIds(pr_archiveCount)
                            pr_archiveCount = 0
                            For Each Row As GridViewRowInfo In rgvProjects.SelectedRows
                                If Not IsDBNull(Row.Cells("proId").Value) Then
                                    pr_archiveIds(pr_archiveCount) = Row.Cells("proId").Value
                                    pr_archiveCount = pr_archiveCount + 1
                                End If
                            Next
                            pr_archiveProjectsThread = New Threading.Thread(AddressOf prs_archiveProjectsThread)
                            pr_archiveProjectsThread.Start()
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure archiving projects to " & aFDialog.FileName)
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End Try

                    Me.Cursor = Cursors.Default

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores synchronously on the calling thread. RestoreAnalysis is given the opened archive
    ''' connection, and a False result is reported as a partial or full failure rather than
    ''' stopping.
    ''' </summary>
    Private Sub rmiRestore_Click(sender As Object, e As EventArgs) Handles rmiRestore.Click
        Dim aCn As Object
        Dim da As New daFunctions
        Dim aol As New daAccessOle

        Dim aFDialog As New OpenFileDialog
        Dim pErr As Boolean

        pErr = False
        aFDialog.Filter = "Access files (*.mdb)|*.mdb"
        aFDialog.FilterIndex = 1
        aFDialog.RestoreDirectory = True
        aFDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments()
        aFDialog.FileName = ""
        aFDialog.DefaultExt = ".mdb"
        aFDialog.Title = "Select the DataBase with archived analysis to restore."

        If aFDialog.ShowDialog = DialogResult.OK Then

            Try
                ' The file is checked again after the dialog, and a missing file stops before any
                ' connection is opened.
                If Not IO.File.Exists(aFDialog.FileName) Then
                    MsgBox("Archive db missing", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                aCn = aol.NewConnection()
                aol.OpenConnection(aCn, aFDialog.FileName, "", "", "", "")
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure opening archive db " & aFDialog.FileName)
                Exit Sub
            End Try

            Me.Cursor = Cursors.WaitCursor

            Try
                If Not pr_dbFunctions.RestoreAnalysis(aol, aCn) Then
                    pErr = True
                End If
            Catch ex As Exception
                aol.CloseConnection(aCn)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure restoring analysis from " & aFDialog.FileName)
                Me.Cursor = Cursors.Default
                Exit Sub
            End Try

            ' Closing the archive and refreshing the project list with False share one Try, so a
            ' failure in either step shows the same combined message and skips the result message.
            Try
                aol.CloseConnection(aCn)
                prs_refreshProjects(False)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure closing archive db and refreshing projects")
                Me.Cursor = Cursors.Default
                Exit Sub
            End Try
            If pErr Then
                MsgBox("Failure restoring some or all archive db analysis", MsgBoxStyle.Exclamation)
            Else
                MsgBox("Analysis restored!", MsgBoxStyle.Information)
            End If
            Me.Cursor = Cursors.Default


            Exit Sub
        End If
    End Sub

#End Region

End Class
