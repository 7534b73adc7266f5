' Handles emailing, CSV export, sample search, and archiving and restoring of analyses and
' projects for the projects form. For email, the click handler loads the SMTP settings and shows
' the daqEmails dialog; its OnSelect handler joins the chosen addresses, stores them and passes
' them to prs_sendEmail. CSV export goes through the shared daqAlertMessage dialog, and its Action
' text tells the OnYES handler which request was confirmed. The archive click handlers pick a
' target .mdb, fill the shared pr_archiveIds, pr_archiveCount and pr_archiveFilename fields, and
' then start a worker thread that reads those fields and moves each record through pr_dbFunctions.
' Restore runs on the UI thread from a chosen .mdb file and then refreshes the projects view.
Imports system.data.ole
Imports system.data.sqlclient
Imports DA.DBDrivers.SqlServer
Imports DA.Graphics
Imports DA.Utilities
Imports TeltaVan.DBDrivers
Imports TeltaVan
Imports DA.Test
Imports DA.Devices
Imports DA.Devices.Controls
Imports TeltaVan.Devices.Data
Imports TeltaVan.Utilities

Imports TeltaVan.Devices.DeviceControls
Imports System.Threading
Imports System.Windows.Forms.DataVisualization
Imports System.Windows.Forms.DataVisualization.Charting
Imports TeltaVan.Devices
Imports DA.Controls
Imports Telerik.WinControls.UI
Imports Telerik.Charting
Imports System.Drawing.Drawing2D

Partial Public Class rfProjects2
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Delegate shapes for showing, advancing and hiding a progress form and for re-showing the
    ''' projects form; their parameters match the prs_ progress helpers that the archive threads
    ''' call.
    ''' </summary>
    Public Delegate Sub ShowProgressFormCallback(ByVal pMsg As String, ByVal pMax As Integer)
    Public Delegate Sub SetProgressFormValueCallback(ByVal pValue As Integer)
    Public Delegate Sub HideProgressFormCallback()
    Public Delegate Sub ShowProjectsFormCallback()

    ''' <summary>
    ''' Carries a whole outgoing message in one call: the source panel (passed ByRef), subject,
    ''' body, attachment paths, sender and recipient addresses with display names, the full SMTP
    ''' settings and a notify flag.
    ''' </summary>
    Public Delegate Sub OnEmailEventHandler(ByRef pSourcePanel As Object, ByVal pSubject As String, ByVal pBody As String, ByVal pAttachFiles() As String, ByVal pFromEmail As String, ByVal pFromDisplay As String, ByVal pToEmail As String, ByVal pToDisplay As String, ByVal pSmtpServer As String, ByVal pSmtpLogin As String, ByVal pSmtpPwd As String, ByVal pSmtpPort As String, ByVal pSmtpSSL As Boolean, ByVal pNotify As Boolean)

    ''' <summary>
    ''' Distinguishes plain panels from graphic panels by integer value.
    ''' </summary>
    Private Enum PanelType As Integer
        NormalPanel = 0
        GraphicPanel = 1
    End Enum

    ''' <summary>
    ''' Runs only when the database is enabled and the chart holds at least one analysis; otherwise
    ''' the click does nothing.
    ''' </summary>
    Private Sub rbSendEmail_Click(sender As Object, e As EventArgs) Handles rbSendEmail.Click
        If pr_dbEnabled = True AndAlso udgGrafico.AnalysisIds.Count > 0 Then
            'Ask for the email list or the current email list
            pr_smtpemail = ""
            pr_smtpserver = ""
            pr_smtplogin = ""
            pr_smtppwd = ""
            pr_smtpssl = False
            pr_smtpport = 25
            pr_notifyemail = ""
            pr_dbFunctions.LoadSMTP(pr_smtpemail, pr_smtpserver, pr_smtplogin, pr_smtppwd, pr_smtpport, pr_smtpssl, pr_notifyemail)
            ' String > "" is True for any non-empty string, so sender, server, login and password
            ' must all be present and the port must be positive; the notify address is not
            ' required.
            If pr_smtpemail > "" AndAlso pr_smtpserver > "" AndAlso pr_smtplogin > "" AndAlso pr_smtppwd > "" AndAlso pr_smtpport > 0 Then
                daqEmails.MultiSelect = True
                daqEmails.DataSource = pr_dbFunctions.GetEmailsDT()
                Dim smSaved As Boolean
                Dim semailTo As String
                ' The recipient list is read from RabInfo first; if nothing is stored there,
                ' My.Settings.emailTo (or "" if reading it throws) is written back, so the next
                ' call finds a value in RabInfo.
                semailTo = RabInfo.GetSetting("emailto", smSaved)
                If Not smSaved Then
                    Try
                        semailTo = My.Settings.emailTo
                    Catch ex As Exception
                        semailTo = ""
                    End Try
                    RabInfo.SaveSetting("emailTo", semailTo)
                End If
                ' Failures when presetting EmailTo are ignored, so the dialog still opens with no
                ' recipients preselected.
                Try
                    If semailTo > "" Then daqEmails.EmailTo = semailTo
                Catch ex As Exception
                End Try
                prs_showDialog(daqEmails)
            Else
                ' YesNo is False and Action is empty, so confirming this warning triggers no
                ' export in daqAlertMessage_OnYES.
                daqAlertMessage.AlertEnabled = False
                daqAlertMessage.YesNo = False
                daqAlertMessage.Message = "WARNING! SET THE EMAIL SENDER CONFIGURATION."
                daqAlertMessage.Action = ""
                prs_showDialog(daqAlertMessage)
            End If
        End If
    End Sub

    Private Sub daqEmails_OnCancel() Handles daqEmails.OnCancel
        prs_hideDialog(daqEmails)
    End Sub

    ''' <summary>
    ''' Builds a ";addr" chunk per selection and then drops the leading separator, e.g.
    ''' {"a@x","b@y"} gives ";a@x;b@y" and then "a@x;b@y".
    ''' </summary>
    Private Sub daqEmails_OnSelect(pEmail() As String, pName() As String) Handles daqEmails.OnSelect
        Dim stoEmail As String
        stoEmail = ""
        For pos As Integer = 0 To pEmail.Length - 1 Step 1
            stoEmail &= ";" & pEmail(pos)
        Next
        ' The dialog's email table is stored even when nothing was selected, so any list edits
        ' made in the dialog persist.
        pr_dbFunctions.SetEmailsDT(daqEmails.DataSource)
        prs_hideDialog(daqEmails)
        ' With an empty selection, no recipients are saved and no email is sent.
        If stoEmail > "" Then
            stoEmail = stoEmail.Substring(1)
            RabInfo.SaveSetting("emailTo", stoEmail)
            prs_sendEmail(stoEmail, True)
        End If
    End Sub

    Private Sub udgGrafico_OnResizeRefresh() Handles udgGrafico.OnResizeRefresh
    End Sub
    ''' <summary>
    ''' Asks for confirmation first; Action "CSV" tags the request, because the same OnYES handler
    ''' serves every use of daqAlertMessage.
    ''' </summary>
    Private Sub rbCSV_Click(sender As Object, e As EventArgs) Handles rbCSV.Click
        If pr_dbEnabled = True AndAlso udgGrafico.AnalysisIds.Count > 0 Then
            daqAlertMessage.AlertEnabled = False
            daqAlertMessage.YesNo = True
            daqAlertMessage.Message = "DO YOU LIKE EXPORT TO CSV ?"
            daqAlertMessage.Action = "CSV"
            prs_showDialog(daqAlertMessage)
        End If
    End Sub

    ''' <summary>
    ''' The dialog is hidden before any work starts, and only an Action of "CSV" leads to an export.
    ''' </summary>
    Private Sub daqAlertMessage_OnYES() Handles daqAlertMessage.OnYES
        prs_hideDialog(daqAlertMessage)
        If daqAlertMessage.Action = "CSV" Then
            Me.Cursor = Cursors.WaitCursor
            Dim fopath As String
            fopath = RabInfo.GetExportPath()
            ' The export folder is created on demand, so the first export works even on a fresh
            ' setup.
            If Not System.IO.Directory.Exists(fopath) Then System.IO.Directory.CreateDirectory(fopath)
            ' One CSVExport call per analysis id in the chart, in chart order; the wait cursor
            ' stays on until every call returns.
            For pos As Integer = 0 To udgGrafico.AnalysisIds.Count - 1 Step 1
                CSVExport(pr_dbFunctions, fopath, "", udgGrafico.AnalysisIds.Item(pos), "", True, True, True, False)
            Next
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Shows the configuration of the first selected row only, using its anaId cell.
    ''' </summary>
    Private Sub iInfo_Click(sender As Object, e As EventArgs) Handles iInfo.Click
        If (Not rgvAnalysis.SelectedRows Is Nothing AndAlso rgvAnalysis.SelectedRows.Count > 0) Then
            If pr_dbEnabled = True Then prs_showAnalysisConfiguration(CType(rgvAnalysis.SelectedRows(0).Cells.Item("anaId").Value, Integer))
        End If
    End Sub

    ''' <summary>
    ''' Cancel leaves the current filter untouched. SearchData is created lazily and only SampleName
    ''' is overwritten, so any other fields set earlier are kept before the projects are refreshed.
    ''' </summary>
    Private Sub rbSearch_Click(sender As Object, e As EventArgs) Handles rbSearch.Click
        Dim filtroDLG As New rfSearch
        Dim r As DialogResult
        r = filtroDLG.ShowDialog()
        If r = Windows.Forms.DialogResult.Cancel Then Exit Sub
        If pr_searchdata Is Nothing Then pr_searchdata = New daDAQDBSFunctions.SearchData
        pr_searchdata.SampleName = filtroDLG.SampleName
        prs_refreshProjects(True)
    End Sub

    ''' <summary>
    ''' Worker-thread body started by rmiArchiveAnalysis_Click; it relies on pr_archiveFilename,
    ''' pr_archiveIds and pr_archiveCount having been filled before Start. The destination is opened
    ''' by file name alone, with every credential argument empty.
    ''' </summary>
    Private Sub prs_archiveAnalysisThread()
        Dim fbs As New daFunctions
        Dim fdbDes As New daAccessOle
        Dim fConnTo As Object
        Dim flgOK As Boolean

        Try
            fConnTo = fdbDes.NewConnection()
            fdbDes.OpenConnection(fConnTo, pr_archiveFilename, "", "", "", "")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure opening archive db " & pr_archiveFilename)
            Exit Sub
        End Try

        prs_showProgressForm("ARCHIVING ANALYSIS - WAIT PLEASE", pr_archiveCount)
        Try
            For pos As Integer = 0 To pr_archiveCount - 1 Step 1
                ' An analysis counts as failed only when MoveAnalysis returns False and flgOK is
                ' also False; a False return with flgOK True is not counted.
                If pr_dbFunctions.MoveAnalysis(pr_archiveIds(pos), fdbDes, fConnTo, flgOK) = False Then
                    If flgOK = False Then pr_archiveErrorsCount += 1
                End If
                ' Progress uses the zero-based index, so the last value reported is
                ' pr_archiveCount - 1.
                prs_setProgressFormValue(pos)
            Next
            prs_hideProgressForm()
        Catch ex As Exception
            prs_hideProgressForm()
            fdbDes.CloseConnection(fConnTo)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure archiving analysis to " & pr_archiveFilename)
            Exit Sub
        End Try
        Try
            fdbDes.CloseConnection(fConnTo)
        Catch ex As Exception
            prs_hideProgressForm()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure closing archive db")
            Exit Sub
        End Try
        prs_hideProgressForm()
        ' The summary subtracts the failures from the total, e.g. 5 ids with 2 failures shows "3
        ' Analysis archived of 5!".
        If pr_archiveErrorsCount > 0 Then
            MsgBox(pr_archiveCount - pr_archiveErrorsCount & " Analysis archived of " & pr_archiveCount & "!", MsgBoxStyle.Information)
        Else
            MsgBox("Analysis archived!", MsgBoxStyle.Information)
        End If
        ' Reached only after a successful close; the error paths above exit without re-showing the
        ' projects form.
        prs_showprojectsForm()
    End Sub
    ''' <summary>
    ''' The template daqArchive.mdb is expected beside the executable. OverwritePrompt is off
    ''' because an existing target file is used as is, and only a missing target is created by
    ''' copying the template.
    ''' </summary>
    Private Sub rmiArchiveAnalysis_Click(sender As Object, e As EventArgs) Handles rmiArchiveAnalysis.Click
        Dim stdFileOK As Boolean
        Dim stdFN As String
        Dim stdWD As String
        stdWD = IO.Path.GetDirectoryName(Application.ExecutablePath)
        stdFN = IO.Path.Combine(stdWD, "daqArchive.mdb")
        pr_archiveCount = 0
        pr_archiveErrorsCount = 0
        If Not rgvAnalysis.SelectedRows Is Nothing AndAlso rgvAnalysis.SelectedRows.Count > 0 Then
            If pr_dbEnabled = True Then
                Dim sfdDlg As New SaveFileDialog

                sfdDlg.Filter = "Access files (*.mdb)|*.mdb"
                sfdDlg.FilterIndex = 1
                sfdDlg.RestoreDirectory = True
                sfdDlg.OverwritePrompt = False
                sfdDlg.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                ' The default target name is based on today's date, e.g. daq20240115.mdb, in the
                ' user's Documents folder.
                sfdDlg.FileName = "daq" & Format(Now, "yyyyMMdd") & ".mdb"
                sfdDlg.DefaultExt = ".mdb"
                sfdDlg.Title = "Archive the analysis to"
                If sfdDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Try
                        If Not IO.File.Exists(sfdDlg.FileName) Then
                            stdFileOK = IO.File.Exists(stdFN)
                            If stdFileOK Then
                                IO.File.Copy(stdFN, sfdDlg.FileName)
                            Else
                                MsgBox("Source archive db missing", MsgBoxStyle.Critical)
                                Exit Sub
                            End If
                        End If
                        pr_archiveFilename = sfdDlg.FileName
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure opening archive db " & sfdDlg.FileName)
                        Exit Sub
                    End Try
                    Me.Cursor = Cursors.WaitCursor
                    Try
                        ' Rows whose "graphic" cell is True take priority; the selected rows are
                        ' used only when no row is ticked. For example, with 3 ticked rows and 1
                        ' selected row, the 3 ticked analyses are archived.
                        For pos As Integer = 0 To Me.rgvAnalysis.Rows.Count - 1 Step 1
                            stdFileOK = rgvAnalysis.Rows(pos).Cells.Item("graphic").Value
                            If stdFileOK Then
                                pr_archiveCount += 1
                            End If
                        Next
                        If pr_archiveCount = 0 Then
                            For Each dgvDR As GridViewRowInfo In rgvAnalysis.SelectedRows
                                pr_archiveCount += 1
                            Next
                        End If
                        If pr_archiveCount > 0 Then
                            ' VB ReDim takes an upper bound, so the array gets pr_archiveCount + 1
                            ' slots. The count is reset and rebuilt while filling, so this pass
                            ' must apply the same rule as the counting pass above.
                            ReDim pr_archiveIds(pr_archiveCount)
                            pr_archiveCount = 0
                            For pos As Integer = 0 To Me.rgvAnalysis.Rows.Count - 1 Step 1
                                stdFileOK = rgvAnalysis.Rows(pos).Cells.Item("graphic").Value
                                If stdFileOK Then
                                    pr_archiveIds(pr_archiveCount) = rgvAnalysis.Rows(pos).Cells.Item("anaId").Value
                                    pr_archiveCount += 1
                                End If
                            Next
                            If pr_archiveCount = 0 Then
                                For Each dgvDR As GridViewRowInfo In rgvAnalysis.SelectedRows
                                    pr_archiveIds(pr_archiveCount) = dgvDR.Cells.Item("anaId").Value
                                    pr_archiveCount += 1
                                Next
                            End If
                            ' The handler returns right after Start, so the wait cursor is cleared
                            ' while the archive is still running; progress and completion are
                            ' reported by the thread.
                            pr_archiveAnalysisThread = New System.Threading.Thread(AddressOf prs_archiveAnalysisThread)
                            pr_archiveAnalysisThread.Start()
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure archiving analysis to " & sfdDlg.FileName)
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End Try
                    Me.Cursor = Cursors.Default
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Worker-thread body started by rmiArchiveProjectsClick's handler; it reads the same shared
    ''' fields as the analysis thread. Each False return from MoveProject counts as one failure, and
    ''' the summary reports the successes out of the total.
    ''' </summary>
    Private Sub prs_archiveProjectsThread()
        Dim fbs As New daFunctions
        Dim fdbProAnas As New daAccessOle
        Dim fConnTo As Object

        Try
            fConnTo = fdbProAnas.NewConnection()
            fdbProAnas.OpenConnection(fConnTo, pr_archiveFilename, "", "", "", "")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure opening archive db " & pr_archiveFilename)
            Exit Sub
        End Try

        Dim flgOK As Boolean
        ' The progress maximum equals the number of project ids, and each loop step reports its
        ' zero-based index.
        prs_showProgressForm("ARCHIVING PROJECTS - WAIT PLEASE", pr_archiveCount)
        Try
            For pos As Integer = 0 To pr_archiveCount - 1 Step 1
                flgOK = pr_dbFunctions.MoveProject(pr_archiveIds(pos), fdbProAnas, fConnTo)
                If flgOK = False Then pr_archiveErrorsCount += 1
                prs_setProgressFormValue(pos)
            Next
            prs_hideProgressForm()
        Catch ex As Exception
            prs_hideProgressForm()
            fdbProAnas.CloseConnection(fConnTo)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure archiving projects to " & pr_archiveFilename)
            Exit Sub
        End Try
        Try
            fdbProAnas.CloseConnection(fConnTo)
        Catch ex As Exception
            prs_hideProgressForm()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure closing archive db")
            Exit Sub
        End Try
        prs_hideProgressForm()
        ' For example, 4 projects with 1 failure shows "3 Projects archived of 4!".
        If pr_archiveErrorsCount > 0 Then
            MsgBox(pr_archiveCount - pr_archiveErrorsCount & " Projects archived of " & pr_archiveCount & "!", MsgBoxStyle.Information)
        Else
            MsgBox("Projects archived!", MsgBoxStyle.Information)
        End If

        prs_showprojectsForm()
    End Sub

    ''' <summary>
    ''' Unlike the analysis archive, only the selected project rows are considered, and rows whose
    ''' proId is DBNull are skipped in both passes.
    ''' </summary>
    Private Sub rmiArchiveProjects_Click(sender As Object, e As EventArgs) Handles rmiArchiveProjects.Click
        Dim fbs As New daFunctions
        Dim fdbProAnas As New daAccessOle
        Dim stdFileOK As Boolean
        Dim fConnTo As Object
        Dim stdFN As String
        Dim stdWD As String
        stdWD = IO.Path.GetDirectoryName(Application.ExecutablePath)
        stdFN = IO.Path.Combine(stdWD, "daqArchive.mdb")
        pr_archiveCount = 0
        pr_archiveErrorsCount = 0
        If Not rgvProjects.SelectedRows Is Nothing AndAlso rgvProjects.SelectedRows.Count > 0 Then
            If pr_dbEnabled = True Then
                Dim sfdDlg As New SaveFileDialog

                sfdDlg.Filter = "Access files (*.mdb)|*.mdb"
                sfdDlg.FilterIndex = 1
                sfdDlg.RestoreDirectory = True
                sfdDlg.OverwritePrompt = False
                sfdDlg.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                sfdDlg.FileName = "daq" & Format(Now, "yyyyMMdd") & ".mdb"
                sfdDlg.DefaultExt = ".mdb"
                sfdDlg.Title = "Archive the projects to"
                If sfdDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Try
                        ' A missing target is created from the template next to the executable; an
                        ' existing file is reused without being copied over.
                        If Not IO.File.Exists(sfdDlg.FileName) Then
                            stdFileOK = IO.File.Exists(stdFN)
                            If stdFileOK Then
                                IO.File.Copy(stdFN, sfdDlg.FileName)
                            Else
                                MsgBox("Source archive db missing", MsgBoxStyle.Critical)
                                Exit Sub
                            End If
                        End If
                        pr_archiveFilename = sfdDlg.FileName
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure opening archive db " & sfdDlg.FileName)
                        Exit Sub
                    End Try
                    Me.Cursor = Cursors.WaitCursor
                    Try
                        ' The first pass only counts valid ids so the array can be sized; the
                        ' second pass fills it with the same DBNull check, keeping index and count
                        ' in step.
                        For Each dgvDR As GridViewRowInfo In rgvProjects.SelectedRows
                            If IsDBNull(dgvDR.Cells.Item("proId").Value) = False Then
                                pr_archiveCount += 1
                            End If
                        Next
                        If pr_archiveCount > 0 Then
                            ReDim pr_archiveIds(pr_archiveCount)
                            pr_archiveCount = 0
                            For Each dgvDR As GridViewRowInfo In rgvProjects.SelectedRows
                                If IsDBNull(dgvDR.Cells.Item("proId").Value) = False Then
                                    pr_archiveIds(pr_archiveCount) = dgvDR.Cells.Item("proId").Value
                                    pr_archiveCount += 1
                                End If
                            Next
                            ' The projects archive runs on its own thread, so the form stays
                            ' responsive; the cursor is reset as soon as the thread has started.
                            pr_archiveProjectsThread = New System.Threading.Thread(AddressOf prs_archiveProjectsThread)
                            pr_archiveProjectsThread.Start()
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure archiving projects to " & sfdDlg.FileName)
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End Try
                    Me.Cursor = Cursors.Default
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restore runs entirely on the UI thread with no progress form. A False result from
    ''' RestoreAnalysis marks a partial or total failure, while an exception aborts the restore
    ''' after closing the source connection.
    ''' </summary>
    Private Sub rmiRestore_Click(sender As Object, e As EventArgs) Handles rmiRestore.Click
        Dim fbs As New daFunctions
        Dim fdbFromDes As New daAccessOle
        Dim fConnFrom As Object
        Dim filenameopen As New Windows.Forms.OpenFileDialog
        Dim flgError As Boolean
        filenameopen.Filter = "Access files (*.mdb)|*.mdb"
        filenameopen.FilterIndex = 1
        filenameopen.RestoreDirectory = True
        filenameopen.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        filenameopen.FileName = ""
        filenameopen.DefaultExt = ".mdb"
        filenameopen.Title = "Select the DataBase with archived analysis to restore."
        If filenameopen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                ' The file is checked again before connecting, and the source is opened by file
                ' name alone with every credential argument empty.
                If Not IO.File.Exists(filenameopen.FileName) Then
                    MsgBox("Archive db missing", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                fConnFrom = fdbFromDes.NewConnection()
                fdbFromDes.OpenConnection(fConnFrom, filenameopen.FileName, "", "", "", "")
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure opening archive db " & filenameopen.FileName)
                Exit Sub
            End Try
            Me.Cursor = Cursors.WaitCursor
            Try
                If pr_dbFunctions.RestoreAnalysis(fdbFromDes, fConnFrom) = False Then flgError = True
            Catch ex As Exception
                fdbFromDes.CloseConnection(fConnFrom)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure restoring analysis from " & filenameopen.FileName)
                Me.Cursor = Cursors.Default
                Exit Sub
            End Try
            ' The source connection is closed before the projects are refreshed; a failure in
            ' either step ends the handler with no summary message.
            Try
                fdbFromDes.CloseConnection(fConnFrom)
                prs_refreshProjects(False)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Failure closing archive db and refreshing projects")
                Me.Cursor = Cursors.Default
                Exit Sub
            End Try

            ' The final message separates a reported restore failure from full success; either way
            ' the cursor is reset only after the message.
            If flgError = True Then
                MsgBox("Failure restoring some or all archive db analysis", MsgBoxStyle.Exclamation)
            Else
                MsgBox("Analysis restored!", MsgBoxStyle.Information)
            End If
            Me.Cursor = Cursors.Default
        End If
    End Sub

End Class
