' Part of the panel form that holds its state flags, fills the graphic-settings popup from
' sample-type parameter rows, sends analysis-start parameters to the acquisition device, and
' handles the form's load, move and close events. prf_setPars finds two rows in
' udgGrafico.SampleTypeParametersDT, one for "REL" and one for "REP", and passes limits, colours,
' labels and an X range to daqPopUpSetGraphic.SetParameter. prs_readAnalisi writes a fixed series
' of parameters to pr_daqDevice and prepares the progress bar before it issues the "ANALYSIS"
' write. A user close is cancelled unless pr_closing is already set. IsTempCertified checks
' whether the newest certificate row for a hex serial falls in the current calendar year.
Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

#Region "Private member definition"

    ''' <summary>
    ''' Holds 10 only until the constructor replaces it with RabInfo.GetFilterPointsCount.
    ''' </summary>
    Private pr_filterPointsCount As Integer = 10

    'se l'ultimo tentativo di connessione è andato a male, faccio un reset
    Private pr_workTempReset As Boolean = False
    Private pr_workTempTriggered As Boolean = False

    Private pr_alreadyWorking As Boolean = False

    Private pr_fcoCounter As Integer = 0

    Private pr_remoteclose As Boolean = False

    'questi flag servono per bloccare i pannelli grafici
    Private pr_lockParameters As Boolean = False
    Private pr_lockConfiguration As Boolean = False

    Private pr_startFCOChecked As Boolean = False
    Private pr_startAnalysisChecked As Boolean = False

    Private pr_startFCOLocked As Boolean = False
    Private pr_startAnalysisLocked As Boolean = False

    'serve a bloccare la procedura di calibrazione della sonda
    Private pr_lockProbeCalibration As Boolean = False

    'serve nelle preimpostazioni FCO
    Private pr_iseriesUpgradeAlert As Boolean = True
    Private pr_presetFCOAfterStop As Int16 = 0 'valore che ci dice che stiamo uscendo voluntariamente da una preimpostazione di FCO tramite annullamento o pressione del pulsante stop
    Private pr_presetFCO As Boolean = False 'true se voluntariamente abbiamo preimpostato FCO
    Private pr_presetFCOEnabled As Boolean = False 'serve a mantenere premuto o non premuto la preimpostazione dei pulsanti stop/star in digipanel

    ''' <summary>
    ''' Set to the time the form object is created; the same holds for the other Date fields below.
    ''' </summary>
    Private pr_startProgress As Date = Now

    'variabili di servizio per il settaggio dei punti centralini della temperatura
    Private pr_primaryFirstPointSet As Boolean = False
    Private pr_primarySecondPointSet As Boolean = False
    Private pr_primaryFirstPointCounter As Int16 = -1
    Private pr_primarySecondPointCounter As Int16 = -1
    Private pr_primaryCertificationToSet As Boolean = False

    'variabili di servizio per la selezione del coefficente di misura.
    Private pr_primaryJoinPointSet As Boolean = False
    Private pr_primaryJoinPointCounter As Int16 = -1
    Private pr_primaryMeasureJoinPointSet As Boolean = False
    Private pr_primaryMeasureJoinPointCounter As Int16 = -1

    'per PlayListManager
    Private pr_PlayEnabled As Boolean = False

    'per set limiti fpm

    Private pr_upgrading As Boolean = False

    Private pr_uploading As Boolean = False

    Private pr_lastSend As Date = Now

    Private pr_panelclose As Boolean = False

    Private pr_deviceCommRunning As Boolean = False

    ''' <summary>
    ''' The upper bound is CO_MAX_RX_STATUS, so the array has CO_MAX_RX_STATUS + 1 slots, indexed 0
    ''' to CO_MAX_RX_STATUS.
    ''' </summary>
    Private pr_rxStatus(CO_MAX_RX_STATUS) As TeltaVan.Devices.Data.daDAQCommStatus
    Private pr_rxStatusCount As Integer = 0

    Private pr_rxStatusMutex As New System.Threading.Mutex()

    'stato del dispositivo
    Private pr_alertWaiting As Boolean = False
    Private pr_alertSyncro As Boolean = False

    Private pr_progressCount As Int32 = 0

    Private pr_lastStartLav As Date = Now

    Private pr_panelType As PanelType = PanelType.NormalPanel

    Private pr_resizeSet As Boolean = False
    Private pr_resizing As Boolean = False

    ''' <summary>
    ''' Read once, when the field is initialised. A module enabled or disabled later is not seen by
    ''' this form.
    ''' </summary>
    Private pr_istcenabled As Boolean = RabInfo.IsModuleEnabled("istc50")

    Private pr_calibrationWizardStep As CalibrationWizardStep = CalibrationWizardStep.NoCalibration

#End Region

#Region "Property definition"


#End Region

#Region "Methods delegates definition"

#Region "Private methods"
    ''' <summary>
    ''' Returns False and leaves the popup alone when the table is missing or has no "REL" row for
    ''' the type. Otherwise it shows the popup, fills it and returns True. pr_tipId is updated in
    ''' both cases.
    ''' </summary>
    Private Function prf_setPars(ByVal pTypId As Int32, ByVal pAnalysisType As String, ByVal pSampleType As String, ByRef pReserved As Boolean, ByVal pSampleTime As String, ByVal pSampleMemories As String, ByVal pMCLDuration As String, ByVal pNew As Boolean) As Boolean
        'aggiornamento pannello relativo limiti fpm
        Dim mContrast As Integer = 90
        Dim mBackColor1 As Color
        Dim mBackColor2 As Color
        Dim mBackColor3 As Color
        Dim mBackColor4 As Color
        Dim mAnalysisType As String = "REL"
        Dim mStartX As Int32
        Dim mEndX As Int32
        Dim mNewAnalysisType As String

        ' Key for Rows.Find: index 0 is the type id, 1 the analysis kind and 2 the fixed "MCO".
        ' The table's primary key must have these three columns in this order.
        Dim pp() As Object = New Object(2) {}
        Dim mR1 As DataRow
        Dim mR2 As DataRow
        Dim mTemperature As Decimal
        Dim mText1 As String
        Dim mText2 As String
        Dim mText3 As String
        Dim mText4 As String
        Dim vRed As Integer
        Dim vMask As Integer
        Dim mVerMax As Decimal
        Dim mVerMin As Decimal
        Dim mMeasure1 As Decimal
        Dim mMeasure2 As Decimal
        Dim mMeasure3 As Decimal
        Dim mMeasure4 As Decimal
        Dim mMeasure5 As Decimal

        If Me.udgGrafico.SampleTypeParametersDT Is Nothing Then
            Return False
        End If

        ' Set before any lookup, so it keeps the new id even when the function returns False.
        pr_tipId = pTypId

        mMeasure1 = 0
        mMeasure2 = 0
        mMeasure3 = 0
        mMeasure4 = 0
        mMeasure5 = 0

        mContrast = 90

        pp(0) = pTypId
        pp(2) = "MCO"
        pp(1) = mAnalysisType

        ' The "REL" row supplies the vertical range (Measure1 and Measure5), the band boundaries,
        ' the colours, the labels and the default X range.
        mR1 = Me.udgGrafico.SampleTypeParametersDT.Rows.Find(pp)

        pp(1) = "REP"
        ' Only index 1 changes, so this finds the "REP" row for the same type. That row supplies
        ' the five measure values.
        mR2 = Me.udgGrafico.SampleTypeParametersDT.Rows.Find(pp)

        mTemperature = -20

        If Not mR1 Is Nothing Then
            mVerMin = mR1.Item("Measure1")
            mVerMax = mR1.Item("Measure5")

            If Not mR2 Is Nothing Then
                mMeasure1 = mR2.Item("Measure1")
                mMeasure5 = mR2.Item("Measure5")

                ' The nulls in the REL row decide how many intermediate REP values are read. If
                ' REL Measure2 is null, only REP Measure1 and Measure5 are used. If Measure3 is
                ' null, Measure2 is added, and so on. Values that are not read stay 0.
                If IsDBNull(mR1.Item("Measure2")) Then
                    mMeasure2 = 0
                    mMeasure3 = 0
                    mMeasure4 = 0
                Else
                    If IsDBNull(mR1.Item("Measure3")) Then
                        mMeasure2 = mR2.Item("Measure2")
                        mMeasure3 = 0
                        mMeasure4 = 0
                    Else
                        If IsDBNull(mR1.Item("Measure4")) Then
                            mMeasure2 = mR2.Item("Measure2")
                            mMeasure3 = mR2.Item("Measure3")
                            mMeasure4 = 0
                        Else
                            mMeasure2 = mR2.Item("Measure2")
                            mMeasure3 = mR2.Item("Measure3")
                            mMeasure4 = mR2.Item("Measure4")
                        End If
                    End If
                End If

            Else
                ' With no REP row, every measure value passed to the popup is 0.
                mMeasure1 = 0
                mMeasure2 = 0
                mMeasure3 = 0
                mMeasure4 = 0
                mMeasure5 = 0
            End If

            ' Each colour integer holds red in the low byte, green in the second byte and blue in
            ' the third. For example, &HFF8040 gives red 64, green 128 and blue 255. Alpha is
            ' always mContrast (90), so every band is semi-transparent.
            vMask = 255
            vRed = mR1.Item("color1") And vMask
            vMask = 65280
            mBackColor1 = Color.FromArgb(mContrast, vRed, ((mR1.Item("color1") And vMask) \ 256&), ((mR1.Item("color1") And &HFF0000) \ 65536))

            ' A null label becomes an empty string, so the popup always gets text.
            If IsDBNull(mR1.Item("Text1")) Then
                mText1 = ""
            Else
                mText1 = mR1.Item("Text1")
            End If

            vMask = 255
            vRed = mR1.Item("color2") And vMask
            vMask = 65280
            mBackColor2 = Color.FromArgb(mContrast, vRed, ((mR1.Item("color2") And vMask) \ 256&), ((mR1.Item("color2") And &HFF0000) \ 65536))

            If IsDBNull(mR1.Item("Text2")) Then
                mText2 = ""
            Else
                mText2 = mR1.Item("Text2")
            End If

            vMask = 255
            vRed = mR1.Item("color3") And vMask
            vMask = 65280
            mBackColor3 = Color.FromArgb(mContrast, vRed, ((mR1.Item("color3") And vMask) \ 256&), ((mR1.Item("color3") And &HFF0000) \ 65536))

            If IsDBNull(mR1.Item("Text3")) Then
                mText3 = ""
            Else
                mText3 = mR1.Item("Text3")
            End If

            vMask = 255
            vRed = mR1.Item("color4") And vMask
            vMask = 65280
            mBackColor4 = Color.FromArgb(mContrast, vRed, ((mR1.Item("color4") And vMask) \ 256&), ((mR1.Item("color4") And &HFF0000) \ 65536))

            If IsDBNull(mR1.Item("Text4")) Then
                mText4 = ""
            Else
                mText4 = mR1.Item("Text4")
            End If

            ' Cleared before the popup is shown. SetParameter fills the popup only after
            ' prs_showDialog returns.
            pr_setGraphic = False

            Me.prs_showDialog(daqPopUpSetGraphic)

            ' Both sample time and sample memories must be non-empty and numeric to choose the FST
            ' range. mNewAnalysisType only picks the X range; mAnalysisType ("REL") is what gets
            ' passed on.
            If pSampleTime <> "" AndAlso IsNumeric(pSampleTime) AndAlso pSampleMemories <> "" AndAlso IsNumeric(pSampleMemories) Then
                mNewAnalysisType = "FST"
            Else
                mNewAnalysisType = "REL"
            End If

            If mNewAnalysisType = "FST" Then
                mStartX = 0
                ' X range is time × memories. For example, "5" and "120" give 0..600. CInt rounds
                ' fractional text, so "2.5" becomes 2.
                mEndX = CInt(pSampleTime) * CInt(pSampleMemories)
            Else
                ' A numeric MCL duration gives 0..duration. Otherwise the StartX/EndX stored in
                ' the REL row are used.
                If pMCLDuration <> "" AndAlso IsNumeric(pMCLDuration) Then
                    mStartX = 0
                    mEndX = CInt(pMCLDuration)
                Else
                    mStartX = mR1.Item("StartX")
                    mEndX = mR1.Item("EndX")
                End If
            End If

            ' The band count (1 to 4) follows the first null among REL Measure2..Measure4.
            ' Boundaries and labels of unused bands are passed as 0 and "".
            If IsDBNull(mR1.Item("Measure2")) Then
                'grafico a 1 riga
                Call daqPopUpSetGraphic.SetParameter(pSampleType, pReserved, pAnalysisType, pSampleTime, pSampleMemories, pMCLDuration, mAnalysisType, mStartX, mEndX, mVerMin, 0, 0, 0, mVerMax, mMeasure1, mMeasure2, mMeasure3, mMeasure4, mMeasure5, mText1, "", "", "", mBackColor1, mBackColor2, mBackColor3, mBackColor4, mTemperature, pNew)
            Else
                If IsDBNull(mR1.Item("Measure3")) Then
                    'grafico a 2 righe
                    Call daqPopUpSetGraphic.SetParameter(pSampleType, pReserved, pAnalysisType, pSampleTime, pSampleMemories, pMCLDuration, mAnalysisType, mStartX, mEndX, mVerMin, mR1.Item("Measure2"), 0, 0, mVerMax, mMeasure1, mMeasure2, mMeasure3, mMeasure4, mMeasure5, mText1, mText2, "", "", mBackColor1, mBackColor2, mBackColor3, mBackColor4, mTemperature, pNew)
                Else
                    If IsDBNull(mR1.Item("Measure4")) Then
                        'grafico a 3 righe
                        Call daqPopUpSetGraphic.SetParameter(pSampleType, pReserved, pAnalysisType, pSampleTime, pSampleMemories, pMCLDuration, mAnalysisType, mStartX, mEndX, mVerMin, mR1.Item("Measure2"), mR1.Item("Measure3"), 0, mVerMax, mMeasure1, mMeasure2, mMeasure3, mMeasure4, mMeasure5, mText1, mText2, mText3, "", mBackColor1, mBackColor2, mBackColor3, mBackColor4, mTemperature, pNew)
                    Else
                        'grafico a 4 righe
                        Call daqPopUpSetGraphic.SetParameter(pSampleType, pReserved, pAnalysisType, pSampleTime, pSampleMemories, pMCLDuration, mAnalysisType, mStartX, mEndX, mVerMin, mR1.Item("Measure2"), mR1.Item("Measure3"), mR1.Item("Measure4"), mVerMax, mMeasure1, mMeasure2, mMeasure3, mMeasure4, mMeasure5, mText1, mText2, mText3, mText4, mBackColor1, mBackColor2, mBackColor3, mBackColor4, mTemperature, pNew)
                    End If
                End If
            End If

            Return True

        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Does nothing when the device is not open. Otherwise it sets every parameter first and sends
    ''' the "ANALYSIS" write last, so the device receives the full setup.
    ''' </summary>
    Private Sub prs_readAnalisi(ByVal pAnalysisType As String, ByVal pProjectCode As String, ByVal pSubProject As String, ByVal pSampleType As String, ByVal pSample As String)
        'preparazione acquisizione
        '------------------------------------------------------------

        If pr_daqDevice.IsOpened Then

            'posiziono il puntatore per il controllo delle analisi in esecuzione, per controllarle successivamente se presenti (0) ==> non presenti 
            pr_daqDevice.SetParameter("ANALYSISID", 0, False)

            pr_daqDevice.SetParameter("ANALYSISPROJECT", pProjectCode, False)
            pr_daqDevice.SetParameter("ANALYSISSUBPROJECT", pSubProject, False)

            pr_daqDevice.SetParameter("ANALYSISTYPE", pAnalysisType, False)

            pr_daqDevice.SetParameter("SAMPLETYPE", pSampleType, False)

            'comando A.READ
            pr_daqDevice.SetParameter("ANALYSISDESCRIPTION", pSample, False)
            pr_daqDevice.SetParameter("ANALYSISNOTE", "", False)

            ' SAT and the MCO/IST/MCC/FST group set up the bar the same way. For any other
            ' analysis type the progress bar keeps its previous maximum, value and visibility.
            Select Case pAnalysisType
                Case Is = "SAT"
                    ' The maximum is the device's MCO memory count minus 10. For example, 250
                    ' memories give a maximum of 240.
                    rpbProgress.Maximum = pr_daqDevice.GetParameter("MCOMEMORIES", False) - 10
                    rpbProgress.Value1 = 0
                    rpbProgress.Visible = True

                Case "MCO", "IST", "MCC", "FST"

                    rpbProgress.Maximum = pr_daqDevice.GetParameter("MCOMEMORIES", False) - 10
                    rpbProgress.Value1 = 0
                    rpbProgress.Visible = True
            End Select

            ' Must stay after the SetParameter calls above, because it is the step that sends the
            ' setup.
            pr_daqDevice.Write("ANALYSIS")

        End If


    End Sub


    ''' <summary>
    ''' OnShowed is raised with the panel's IP, MAC, name and trace before the tooltips are set.
    ''' rbPasswd and rbPasswdC share the same tooltip text.
    ''' </summary>
    Private Sub RfPanel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        RaiseEvent OnShowed(Me, pr_panelIp, pr_panelMAC, pr_panelName, pr_panelTrace)

        pbISOKey.Visible = False

        Me.ttMain.SetToolTip(rbCalibrate, My.Resources.Resources.TT_CalibrateProbe)
        Me.ttMain.SetToolTip(rbChangeRepPar, My.Resources.Resources.TT_ExportParameters)
        Me.ttMain.SetToolTip(rbControlPanel, My.Resources.Resources.TT_ControlPanel)
        Me.ttMain.SetToolTip(rbCounterReset, My.Resources.Resources.TT_CounterReset)
        Me.ttMain.SetToolTip(rbDefault, My.Resources.Resources.TT_Default)
        Me.ttMain.SetToolTip(rbGraphicPanel, My.Resources.Resources.TT_GraphicPanel)
        Me.ttMain.SetToolTip(rbGraphicSet, My.Resources.Resources.TT_GraphicParameters)
        Me.ttMain.SetToolTip(rbNotes, My.Resources.Resources.TT_Notes)
        Me.ttMain.SetToolTip(rbOFF, My.Resources.Resources.TT_Off)
        Me.ttMain.SetToolTip(rbParametersPanel, My.Resources.Resources.TT_ParametersPanel)
        Me.ttMain.SetToolTip(rbPasswd, My.Resources.Resources.TT_Passwd)
        Me.ttMain.SetToolTip(rbPasswdC, My.Resources.Resources.TT_Passwd)
        Me.ttMain.SetToolTip(rbReadAnalysis, My.Resources.Resources.TT_ReadAnalysis)
        Me.ttMain.SetToolTip(rbReport, My.Resources.Resources.TT_Report)
        Me.ttMain.SetToolTip(rbReportSelect, My.Resources.Resources.TT_ReportSelected)
        Me.ttMain.SetToolTip(rbScaleDown, My.Resources.Resources.TT_ScaleDown)
        Me.ttMain.SetToolTip(rbScaleUp, My.Resources.Resources.TT_ScaleUp)
        Me.ttMain.SetToolTip(rbSettingsPanel, My.Resources.Resources.TT_SettingsPanel)
        Me.ttMain.SetToolTip(rbStandBy, My.Resources.Resources.TT_StandBy)
        Me.ttMain.SetToolTip(rbTemperatureCalibration, My.Resources.Resources.TT_TemperatureCalibration)

    End Sub

    ''' <summary>
    ''' Keeps DeviceTop/DeviceLeft equal to the form position on every move, then notifies listeners
    ''' with the name, top and left, in that order.
    ''' </summary>
    Private Sub rfPanel_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        DeviceTop = Me.Top
        DeviceLeft = Me.Left

        RaiseEvent OnDeviceMove(pr_panelName, Me.Top, Me.Left)
    End Sub

    ''' <summary>
    ''' Only closes started by the user are blocked. Closes for any other CloseReason go ahead
    ''' without the alert.
    ''' </summary>
    Private Sub RfPanel_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            ' A user close goes through only once pr_closing is already true. Otherwise the close
            ' is cancelled and the alert points to the OFF button.
            If Not pr_closing Then
                e.Cancel = True

                ' The alert is set up as a plain message: no yes/no choice, no wait-only mode and
                ' an empty action.
                daqAlertMessage.AlertEnabled = False
                daqAlertMessage.YesNo = False
                daqAlertMessage.OnlyWait = False
                daqAlertMessage.Message = "Attention! Use the OFF button."
                daqAlertMessage.Action = ""
                Me.prs_showDialog(daqAlertMessage)
            End If
        End If
    End Sub

#End Region
#End Region


#Region "Costructors"
    ''' <summary>
    ''' The filter point count comes from RabInfo after InitializeComponent. The form then starts
    ''' disabled, and nothing in this constructor enables it.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        pr_filterPointsCount = RabInfo.GetFilterPointsCount

        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' Returns False when there is no certificate table or it has no rows. Otherwise it looks at
    ''' the newest matching certificate.
    ''' </summary>
    Private Function IsTempCertified(ByVal pSerial As String) As Boolean
        Dim mR() As DataRow

        If pr_certificati Is Nothing Then
            Return False
        End If

        If pr_certificati.Rows.Count = 0 Then
            Return False
        End If

        ' The serial is parsed as hexadecimal and compared as a decimal string. For example, "1A"
        ' selects crt_serial = '26'. Sorting by crt_data desc puts the newest certificate at index
        ' 0. Text that is not valid hex makes Convert.ToInt32 throw.
        mR = pr_certificati.Select("crt_serial = '" & Convert.ToInt32(pSerial, 16) & "'", "crt_data desc")

        If Not mR Is Nothing AndAlso mR.Length > 0 Then
            ' DateDiff with DateInterval.Year counts calendar-year boundaries, not elapsed time. A
            ' certificate from December of last year gives 1 (not certified) even a week later.
            ' One from January of this year gives 0 (certified).
            If DateDiff(DateInterval.Year, CDate(mR(0).Item("crt_data")), Today) < 1 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

#End Region

End Class
