' Starts an analysis on the acquisition device and sends notification e-mails from the panel.
' prs_startAnalisi first sets the device parameters that identify the run and clears the graph. It
' then prepares the progress bar and the settings for the chosen analysis type. Last, it either
' writes the START command or gives it to the alert dialog for confirmation. Some analysis types
' save the device's working temperature or correction factor in form fields before overriding
' them, so those fields hold state shared with the rest of the panel. prs_sendNotify reads SMTP
' settings from the database and sends only when every setting is present.
Imports DA.Devices.Controls
Imports DA.Devices
Imports TeltaVan.Devices.Controllers
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports TeltaVan.Devices.Files
Imports TeltaVan.Devices.Data
Imports TeltaVan
Imports DA.Communications
Imports DA.Controls
Imports Telerik.WinControls.UI

Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

#Region "System - Variables"

#Region "Analisi Funzioni"


    ''' <summary>
    ''' Indica al FW il numero di analisi da eseguire in funzione delle memorie disponibili (pr_daqDevice.GetParameter("MCOMEMORIES",False)),
    ''' Setta la progress bar a 0
    ''' Avvia l'analisi
    ''' </summary>
    ''' <param name="pAnalysisType"></param>
    ''' <param name="pProjectCode"></param>
    ''' <param name="pSubProject"></param>
    ''' <param name="pSampleType"></param>
    ''' <param name="pSample"></param>
    ''' <param name="pConfirm"></param>
    ''' <remarks></remarks>
    Private Sub prs_startAnalisi(ByVal pAnalysisType As String, ByVal pProjectCode As String, ByVal pSubProject As String, ByVal pSampleType As String, ByVal pSample As String, ByVal pConfirm As Boolean)

        ' Nothing is sent to a closed device, and the progress bar and graph are also left as they
        ' are.
        If pr_daqDevice.IsOpened = False Then Exit Sub

        ' All identity parameters are set before the START command at the end of the method, with
        ' the ID reset to 0 and the note emptied for every run.
        pr_daqDevice.SetParameter("ANALYSISID", 0)
        pr_daqDevice.SetParameter("ANALYSISPROJECT", pProjectCode)
        pr_daqDevice.SetParameter("ANALYSISSUBPROJECT", pSubProject)
        pr_daqDevice.SetParameter("ANALYSISTYPE", pAnalysisType)
        pr_daqDevice.SetParameter("SAMPLETYPE", pSampleType)
        pr_daqDevice.SetParameter("ANALYSISDESCRIPTION", pSample)
        pr_daqDevice.SetParameter("ANALYSISNOTE", "")

        ' The FCO preset applies once. For IST the pending flag is sent and then both flags are
        ' cleared, so a later IST sends False unless the flag is set again. Every other type
        ' always sends False.
        If pAnalysisType = "IST" Then
            pr_daqDevice.SetParameter("PRESETFCO", pr_presetFCO)
            pr_presetFCO = False
            pr_presetFCOEnabled = False
        Else
            pr_daqDevice.SetParameter("PRESETFCO", False)
        End If

        ' The graph is cleared before the per-type setup, so the GraphicType set below for MCL and
        ' DIT applies to the cleared graph.
        prs_clearGraphic(pAnalysisType, pSample, pSampleType)

        Select Case pAnalysisType

            Case "SAT"
                ' SAT allows four progress steps per memory, minus 10. With MCOMEMORIES = 100 the
                ' maximum is 100 * 4 - 10 = 390, while MCO, IST, FST and MCC use 100 * 2 - 10 =
                ' 190.
                rpbProgress.Maximum = CInt(pr_daqDevice.GetParameter("MCOMEMORIES") * 4 - 10)
                rpbProgress.Value1 = 0
                rpbProgress.Visible = True
                'SALVATAGGIO WORKING TEMP
                If pr_daqDevice.GetParameter("SATURATIONBOTTOMTEMPERATURE") = 2 Then
                    ' The original working temperature is saved only while pr_workTempReset is
                    ' False. Starting again before it is reset keeps the first saved value instead
                    ' of the already overridden one.
                    If pr_workTempReset = False Then
                        pr_workTempTriggered = False
                        pr_workTempReset = True
                        pr_workTempOriginal = pr_daqDevice.GetParameter("WORKINGTEMPERATURE")
                    End If
                    ' For DRY and iDRY models the setting value itself, 2, is written as the
                    ' temperature, while other models use pr_2_workingtemp. SET&TMP then sends it
                    ' to the device.
                    If pr_daqDevice.GetParameter("DEVICEMODEL") = "DRY" OrElse pr_daqDevice.GetParameter("DEVICEMODEL") = "iDRY" Then
                        pr_daqDevice.SetParameter("WORKINGTEMPERATURE", 2, True)
                    Else
                        pr_daqDevice.SetParameter("WORKINGTEMPERATURE", pr_2_workingtemp, True)
                    End If
                    pr_daqDevice.Write("SET&TMP")

                ElseIf pr_daqDevice.GetParameter("SATURATIONBOTTOMTEMPERATURE") = 4 Then
                    If pr_workTempReset = False Then
                        pr_workTempTriggered = False
                        pr_workTempReset = True
                        pr_workTempOriginal = pr_daqDevice.GetParameter("WORKINGTEMPERATURE")
                    End If
                    If pr_daqDevice.GetParameter("DEVICEMODEL") = "DRY" OrElse pr_daqDevice.GetParameter("DEVICEMODEL") = "iDRY" Then
                        pr_daqDevice.SetParameter("WORKINGTEMPERATURE", 4, True)
                    Else
                        pr_daqDevice.SetParameter("WORKINGTEMPERATURE", pr_4_workingtemp, True)
                    End If
                    pr_daqDevice.Write("SET&TMP")
                End If

            Case "MCO"
                rpbProgress.Maximum = CInt(pr_daqDevice.GetParameter("MCOMEMORIES") * 2 - 10)
                rpbProgress.Value1 = 0
                rpbProgress.Visible = True

            Case "IST" 'MCO e MCL
                rpbProgress.Maximum = CInt(pr_daqDevice.GetParameter("MCOMEMORIES") * 2 - 10)
                rpbProgress.Value1 = 0
                rpbProgress.Visible = True

            Case "FST"
                rpbProgress.Maximum = CInt(pr_daqDevice.GetParameter("MCOMEMORIES") * 2 - 10)
                rpbProgress.Value1 = 0
                rpbProgress.Visible = True

                ' The current correction factor is kept in pr_fstFC before it is forced to 0 and
                ' written with SET&FCO, followed by SCALEUP.
                pr_fstFC = pr_daqDevice.GetParameter("CORRECTIONFACTOR")
                pr_daqDevice.SetParameter("CORRECTIONFACTOR", 0, True)
                pr_daqDevice.Write("SET&FCO")
                pr_daqDevice.Write("SCALEUP")

            Case "MCC"
                rpbProgress.Maximum = CInt(pr_daqDevice.GetParameter("MCOMEMORIES") * 2 - 10)
                rpbProgress.Value1 = 0
                rpbProgress.Visible = True

                pr_mccFC = pr_daqDevice.GetParameter("CORRECTIONFACTOR")
                pr_daqDevice.SetParameter("CORRECTIONFACTOR", 0, True)
                pr_daqDevice.Write("SET&FCO")
                pr_daqDevice.Write("SCALEUP")

                'SALVATAGGIO WORKING TEMP
                If pr_workTempReset = False Then
                    pr_workTempTriggered = False
                    pr_workTempReset = True
                    pr_workTempOriginal = pr_daqDevice.GetParameter("WORKINGTEMPERATURE")
                End If
                ' MCC always overrides the working temperature with MCCTEMPERATURE, after saving
                ' the original under the same once-only rule as SAT.
                pr_daqDevice.SetParameter("WORKINGTEMPERATURE", pr_daqDevice.GetParameter("MCCTEMPERATURE"), True)
                pr_daqDevice.Write("SET&TMP")

            Case "MCL"
                pr_daqDevice.SetParameter("MCLDURATIONEND", False)
                ' Unlike the types based on memory count, the MCL maximum comes straight from
                ' MCLDURATION. MCLDURATIONEND is cleared first.
                rpbProgress.Maximum = pr_daqDevice.GetParameter("MCLDURATION")
                rpbProgress.Value1 = 0
                rpbProgress.Visible = True
                udgGrafico.GraphicType = "REL"

                ' The correction factor is saved in pr_mclFC and zeroed only when MCLWITHFC is
                ' off. Autoscale writes SCALEDOWN here, whereas FST and MCC always write SCALEUP.
                If Not pr_daqDevice.GetParameter("MCLWITHFC") Then
                    pr_mclFC = pr_daqDevice.GetParameter("CORRECTIONFACTOR")
                    pr_daqDevice.SetParameter("CORRECTIONFACTOR", 0, True)
                    pr_daqDevice.Write("SET&FCO")
                End If
                If pr_daqDevice.GetParameter("MCLWITHAUTOSCALE") Then
                    pr_daqDevice.Write("SCALEDOWN")
                End If

            Case "DIT"
                pr_daqDevice.SetParameter("MCLDURATIONEND", False)
                ' DIT uses a fixed maximum of 14400 but reads the same MCL flags and the same
                ' pr_mclFC field as MCL.
                rpbProgress.Maximum = 14400
                rpbProgress.Value1 = 0
                rpbProgress.Visible = True
                udgGrafico.GraphicType = "REL"

                If Not pr_daqDevice.GetParameter("MCLWITHFC") Then
                    pr_mclFC = pr_daqDevice.GetParameter("CORRECTIONFACTOR")
                    pr_daqDevice.SetParameter("CORRECTIONFACTOR", 0, True)
                    pr_daqDevice.Write("SET&FCO")
                End If
                If pr_daqDevice.GetParameter("MCLWITHAUTOSCALE") Then
                    pr_daqDevice.Write("SCALEDOWN")
                End If

        End Select

        ' The dialog is shown only when pConfirm is set and the dispenser is enabled, and it is
        ' skipped for IST while BEKERCLOSED is true. For example, IST with BEKERCLOSED true writes
        ' START at once, while SAT with the dispenser enabled shows the dialog first.
        If pConfirm AndAlso pr_daqDevice.GetParameter("DISPENSERENABLED") AndAlso ( _
            pr_daqDevice.GetParameter("BEKERCLOSED") = False OrElse pAnalysisType <> "IST") Then

            daqAlertMessage.AlertEnabled = False
            daqAlertMessage.Message = My.Resources.PI_startAnalisiMex
            daqAlertMessage.YesNo = False
            daqAlertMessage.OnlyWait = False
            ' The START command text is stored as the dialog action instead of being written to
            ' the device here.
            daqAlertMessage.Action = "START&" & pAnalysisType
            prs_showDialog(daqAlertMessage)
        Else
            pr_daqDevice.Write("START&" & pAnalysisType)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Builds SMTP settings from the database and sends one message with the given subject and
    ''' body, counting each send in pr_sentEmails.
    ''' </summary>
    Private Sub prs_sendNotify(ByVal pSubject As String, ByVal pMessage As String)
        Dim SMTP_SendAddress As String = ""
        Dim SMTP_FromAddress As String = ""
        Dim SMTP_ReplyToAddress As String = ""
        Dim SMTP_Host As String = ""
        Dim SMTP_Port As Int16 = 25
        Dim SMTP_Password As String = ""
        Dim SMTP_SSLEnabled As Boolean = False

        Dim check_dbConnection As String = False
        ' The path from GetDBPath is tried first, then a fixed fallback database path. If neither
        ' opens, no e-mail is sent.
        Dim l_dbPath As String = GetDBPath()
        If pr_dbFunc.OpenDB(l_dbPath, "", "", "", "") Then
            check_dbConnection = True
        ElseIf pr_dbFunc.OpenDB("E:\DA\ValdaVo\daq.mdb", "", "", "", "") Then
            check_dbConnection = True
        End If

        If check_dbConnection Then
            pr_dbFunc.LoadSMTP(SMTP_SendAddress, SMTP_FromAddress, SMTP_ReplyToAddress, SMTP_Host, SMTP_Port, SMTP_SSLEnabled, SMTP_Password)
            ' The database is closed as soon as the settings are loaded, before any sending.
            pr_dbFunc.CloseDB()
            ' Comparing with > "" requires each string to be non-empty. With the empty defaults,
            ' nothing is sent unless the database supplies every field and a port above 0.
            If SMTP_SendAddress > "" AndAlso SMTP_FromAddress > "" AndAlso SMTP_ReplyToAddress > "" AndAlso SMTP_Host > "" AndAlso SMTP_Port > 0 AndAlso SMTP_Password > "" Then
                ' The end-of-analysis flag is cleared and the counter increased before SendEmail
                ' is called, so both change even if the send itself fails.
                pr_endAnalysisSentEmails = False
                pr_sentEmails += 1
                SendEmail(pSubject, pMessage, Nothing, SMTP_SendAddress, SMTP_SendAddress, SMTP_Password, SMTP_Password, SMTP_FromAddress, SMTP_ReplyToAddress, SMTP_Host, CStr(SMTP_Port), SMTP_SSLEnabled)
            End If
        End If
    End Sub

#End Region

End Class
