' Decodes fixed-width hexadecimal status messages from a data-acquisition device into measurement
' values and status flags, and sets up the protocol state that the decoder relies on.
' prf_parseREADMS reads the device model and firmware parameters from pr_data, checks the message
' length and the acknowledgement character at index 46, and then walks through the fields at fixed
' offsets. Several bits change meaning with the device model. The constructor must run first: it
' creates pr_data and clears the three message-history strings. When checking is enabled, the
' parser uses that history to hold bits 2 to 5 of the first status byte steady until three
' messages in a row agree.
Imports TeltaVan.Utilities
Imports TeltaVan.Devices.Protocols

Namespace Devices.Protocols
Partial Public MustInherit Class daDAQRainbowBase
    Implements TeltaVan.Interfaces.daStdProtocolInterface

    '   dichiarazione delle proprieta' private

    Protected pr_func As New TeltaVan.Utilities.daFunctions()

    ''' <summary>
    ''' Declared with upper bound 200, so each array holds 201 elements, indices 0 through 200.
    ''' </summary>
    Private pr_syncProjects(200) As String
    Private pr_syncSampletypes(200) As String
    Private pr_syncSampletypesSet(200) As String

#Region " Methods "
    ''' <summary>
    ''' Returns True when a message has been decoded, or when a short READMS has been answered with
    ''' neutral defaults; returns False when the message is discarded, when the saturation code is
    ''' invalid, or when parsing throws. poutError ends as "" on success, "NODOS", "INVALID", the
    ''' exception text, or stays "NACK" when discarded. Field layout: chars 0-5 command, 8-9 life
    ''' value, 10-11 status byte, 12-15 status word, 16-17 scale type, 18-21 scale value, then
    ''' 4-digit temperature, factor and counter fields up to char 45, and the acknowledgement flag
    ''' at char 46.
    ''' </summary>
    Protected Overridable Function prf_parseREADMS(ByVal pMsg As String, _
                                                    ByRef poutError As String, _
                                                    ByRef poutCommand As String, _
                                                    ByRef poutCurrentJob As String, _
                                                    ByRef poutSaturationInfTemp As Decimal, _
                                                    ByRef poutSaturationSupTemp As Decimal, _
                                                    ByRef poutSaturationAutoExit As Boolean, _
                                                    ByRef poutSampleTemperatureStable As Boolean, _
                                                    ByRef poutCellCalibrationOk As Boolean, _
                                                    ByRef poutCooler As Boolean, _
                                                    ByRef poutHeater As Boolean, _
                                                    ByRef poutProbePosition As String, _
                                                    ByRef poutLevel As Boolean, _
                                                    ByRef poutStandBy As Boolean, _
                                                    ByRef poutScaleFormat As String, _
                                                    ByRef poutMeasure As Decimal, _
                                                    ByRef poutSampleTemperature As Decimal, _
                                                    ByRef poutBathTemperature As Decimal, _
                                                    ByRef poutSampleTemperatureSetted As Decimal, _
                                                    ByRef poutCorrectionFactor As Decimal, _
                                                    ByRef poutSampleCounter As Integer, _
                                                    ByRef poutRoomTemperature As Decimal, _
                                                    ByRef poutCharging As Boolean, _
                                                    ByRef poutCharged As Boolean, _
                                                    ByRef poutDefrost As Boolean, _
                                                    ByRef poutLampadaFail As Boolean, _
                                                    ByRef poutTuning As Boolean, _
                                                    ByRef poutACInfo As Boolean, _
                                                    ByRef pout230AC As Boolean) As Boolean


        ' Reused as scratch for each numeric field before scaling.
        Dim rawValue As Integer
        Dim rawCorrectionFactor As Integer
        Dim statusByte1 As Integer
        Dim mask As Integer
        Dim tmp As Integer
        ' Defaults to False and is set True only at the end of a full parse, so any exception
        ' caught below makes the function return False.
        Dim retValue As Boolean
        Dim deviceCurrentStatus As String
        Dim deviceCurrentProcedure As String
        Dim analysisCurrentType As String

        Dim deviceModel As String
        Dim refVersion As Short
        Dim refRevision As Short


        deviceModel = CStr(pr_data.GetParameter("DEVICEMODEL", False))
        ' These conversions run outside the Try, so a VERSION or REVISION value that cannot
        ' convert to Short raises out of the method instead of being reported in poutError.
        refVersion = CShort(pr_data.GetParameter("VERSION", False))
        refRevision = CShort(pr_data.GetParameter("REVISION", False))


        '   get the current Device Status
        deviceCurrentStatus = CStr(pr_data.GetParameter("DEVICESTATUS", False))

        '   get the current Device Current Position
        deviceCurrentProcedure = CStr(pr_data.GetParameter("PROCEDURENAME", False))

        '   get the current Analisys Current Type
        analysisCurrentType = CStr(pr_data.GetParameter("ANALYSISTYPE", False))

        '   setta atatus to None (cioe' false)
        poutError = "NACK"

        '   verifica se il messaggio e' corretto subito dopo lo start della DAQ (completo)
        If (pMsg.Length < 47) Then
            ' A message shorter than 47 characters is only usable as a READMS while the counter is
            ' above zero. The constructor sets the counter to -1, so short messages are discarded
            ' until it rises.
            If (pr_contatore > 0 AndAlso pMsg.StartsWith("READMS")) Then
                WriteLog("DEBUG", "prf_parseREADMS", "return true, Contatore > 0 Msg length < 47: " + pMsg)
                '   qui usiamo l'ultimo valore (buono) disponibile.
                If (Me.pr_lastReadms > "") Then
                    ' Swapping in the last stored full message lets execution fall through to the
                    ' normal acknowledgement check and full parse below.
                    pMsg = Me.pr_lastReadms
                Else
                    ' With no stored message, only the flags below are reset. The measure, the
                    ' temperatures, the counter, poutCharged, poutDefrost and the AC outputs keep
                    ' whatever the caller passed in.
                    poutError = ""

                    '   I comandi possibili sono: READMS, PIVON, PIVOF
                    poutCommand = pMsg.Substring(0, 6)
                    '   Set the cooler status
                    poutCooler = False

                    '   Set the heater status
                    poutHeater = False

                    '   Set the Probe position: MEASURE1, MEASURE2, PAUSE
                    poutProbePosition = "PAUSE"

                    '   Set the Lampada fail @272
                    poutLampadaFail = False

                    poutCharging = False
                    '   Set the level
                    poutLevel = False

                    '   Set the Standby status
                    poutStandBy = False

                    '   Set the job in progress
                    poutCurrentJob = ""

                    '   Set the device in tuning
                    poutTuning = False

                    '   Set the Saturation Lower Temperature
                    poutSaturationInfTemp = 0  '--- (0°C)

                    '   Set the Saturation Higher Temperature 
                    '       (3 = 48°C [Default]; 2= 36°C; 1= 24 °C; 4= 60°C)
                    poutSaturationSupTemp = 48

                    '   Set the Saturation AutoExit option
                    poutSaturationAutoExit = False

                    '   Set the sample Temperature stability
                    poutSampleTemperatureStable = False

                    '   Set the cell Calibration Status (Ko, Ok)
                    poutCellCalibrationOk = False

                    ' Success with an empty poutError, even though no measurement was decoded.
                    Return True
                End If

            Else
                ' Covers short messages when the counter is not above zero, or when the message is
                ' not a READMS; poutError stays "NACK".
                WriteLog("DEBUG", "prf_parseREADMS", "return false, Msg length < 47: " + pMsg)
                '   buttata via. 
                Return False
            End If
        End If

        '   se il messaggio e' in stato di ACK (se A) oppure di NACK (se N) non fa il parsing completo
        '   ma  setta solo la DAQStatusStream e implica un set dello status = Error (nessun valore di Reffilled = 0, meno di zero = marker PAUSED)
        If (pMsg.Substring(46, 1) = "A" OrElse (pMsg.Substring(46, 1) = "N" AndAlso pMsg.Substring(0, 6) = "STRDOS")) Then
            ' Reached only when char 46 is "A", or "N" on a STRDOS message. Any other flag goes to
            ' the Else below and returns False with "NACK".
            Try
                '   memorizzo gli ultimi due valori di readms
                If (Me.pr_checkReadms) AndAlso (Me.pr_last2Readms > "") AndAlso (Me.pr_lastReadms > "") AndAlso (Me.pr_lastReadmsOk > "") Then
                    ' Filtering runs only when checking is enabled and all three history slots are
                    ' filled. After the first message all three slots hold that message, so the
                    ' filter applies from the second message on.
                    Dim cnt0 As Integer
                    Dim cnt1 As Integer
                    Dim cnt2 As Integer
                    Dim mask1 As Integer
                    Dim tmpString As String

                    '   Check Current strCounter
                    cnt1 = Convert.ToInt32(Me.pr_last2Readms.Substring(10, 2), 16)
                    '   Check Last strCounter
                    cnt0 = Convert.ToInt32(Me.pr_lastReadms.Substring(10, 2), 16)

                    '   Get Current strCounter
                    cnt2 = Convert.ToInt32(pMsg.Substring(10, 2), 16)

                    '   set the StrCounter Mask
                    mask1 = 60
                    ' Mask 60 selects bits 2-5 of the status byte (the probe-position bits and bit
                    ' 5). When current, last and second-to-last agree on these bits, the message
                    ' is accepted unchanged and becomes the new reference.
                    If ((cnt2 And mask1) = (cnt0 And mask1)) AndAlso ((cnt2 And mask1) = (cnt1 And mask1)) Then
                        Me.pr_last2Readms = Me.pr_lastReadms
                        Me.pr_lastReadms = pMsg
                        Me.pr_lastReadmsOk = pMsg
                    Else
                        ' The history still rotates, but pr_lastReadmsOk is not updated. The stale
                        ' reference persists until three consecutive messages agree again.
                        Me.pr_last2Readms = Me.pr_lastReadms
                        Me.pr_lastReadms = pMsg

                        cnt0 = Convert.ToInt32(Me.pr_lastReadmsOk.Substring(10, 2), 16)
                        ' Keeps the current bits outside the mask and takes bits 2-5 from the last
                        ' accepted message. Example: current 0x15, reference 0x05 gives (0x15 And
                        ' Not 60) = 0x01 plus (0x05 And 60) = 0x04, so 0x05.
                        cnt2 = (cnt2 And (Not mask1)) + (cnt0 And mask1)
                        ' Hex returns uppercase digits without leading zeros, so padding and
                        ' keeping the last two characters restores a 2-character field and the
                        ' message length is unchanged.
                        tmpString = "0000" & Hex(cnt2)
                        tmpString = tmpString.Substring(Len(tmpString) - 2)
                        pMsg = pMsg.Substring(0, 10) & tmpString & pMsg.Substring(12)
                    End If
                Else
                    ' Without checking, or before the history is seeded, the message is taken
                    ' as-is into all slots. This keeps pr_lastReadms available for the
                    ' short-message fallback above.
                    Me.pr_last2Readms = Me.pr_lastReadms
                    Me.pr_lastReadms = pMsg
                    Me.pr_lastReadmsOk = pMsg
                End If

                ' A negative acknowledgement on STRDOS is still fully parsed but flagged as NODOS.
                If (pMsg.Substring(46, 1) = "N" AndAlso pMsg.Substring(0, 6) = "STRDOS") Then
                    '   Dos does not answear
                    poutError = "NODOS"
                Else
                    poutError = ""
                End If

                '   I comandi possibili sono: 
                poutCommand = pMsg.Substring(0, 6)

                ' Only iDRY and iLIFE with an ISERIESVER of at least 4.3.5 carry a meaningful
                ' value in chars 8-9. Every other case stores -1.
                If (deviceModel = "iDRY" Or deviceModel = "iLIFE") AndAlso TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_data.GetParameter("ISERIESVER", False), "4.3.5") Then
                    ' Two hex digits give a value from 0 to 255.
                    pr_data.SetParameter("ISERIESLIFE", Convert.ToInt16(pMsg.Substring(8, 2), 16), False)
                Else
                    pr_data.SetParameter("ISERIESLIFE", -1, False)
                End If

                '   legge lo status bit 1
                statusByte1 = Convert.ToInt32(pMsg.Substring(10, 2), 16)

                '   Set the cooler status
                mask = 1
                ' Bit 0 (value 1) of the status byte is the cooler and bit 1 (value 2) is the
                ' heater.
                tmp = statusByte1 And mask
                If (tmp > 0) Then
                    poutCooler = True
                Else
                    poutCooler = False
                End If

                '   Set the heater status
                mask = 2
                tmp = statusByte1 And mask
                If (tmp > 0) Then
                    poutHeater = True
                Else
                    poutHeater = False
                End If

                '   Set the Probe position: MEASURE1, MEASURE2, PAUSE
                mask = 4
                ' Bits 2, 3 and 4 are tested in ascending order, so the highest set bit wins; bits
                ' 4 and 2 together give PAUSE. If none is set, poutProbePosition keeps the
                ' caller's value.
                tmp = statusByte1 And mask
                If (tmp > 0) Then
                    poutProbePosition = "MEASURE1"
                End If

                mask = 8
                tmp = statusByte1 And mask
                If (tmp > 0) Then
                    poutProbePosition = "MEASURE2"
                End If

                mask = 16
                tmp = statusByte1 And mask
                If (tmp > 0) Then
                    poutProbePosition = "PAUSE"
                End If

                '   Set the DispenserEnable (or DEFROST) option
                mask = 32
                ' Bit 5 has a different meaning for each model group.
                tmp = statusByte1 And mask
                '   Tmp deve diventare vero quando arriva il comando da DefrostActuator.

                poutDefrost = False
                ' Alfa 2012 WIS stores the bit as the DISPENSERENABLED parameter, iDRY and DRY
                ' read it as defrost, and every other model reads it as CLEANING, overriding the
                ' probe position set above.
                If (deviceModel = "Alfa 2012 WIS") Then
                    If tmp > 0 Then
                        pr_data.SetParameter("DISPENSERENABLED", True, False)
                    Else
                        pr_data.SetParameter("DISPENSERENABLED", False, False)
                    End If
                ElseIf (deviceModel = "iDRY" Or deviceModel = "DRY") Then
                    '   This bit is the DEFROST status
                    If tmp > 0 Then
                        poutDefrost = True
                    End If
                Else
                    If tmp > 0 Then
                        poutProbePosition = "CLEANING"
                    End If
                End If

                '   Set the Lampada fail @272
                mask = 64
                ' Bit 6: for Alfa 2012 WIS it is charging with level forced False; for iDRY and
                ' DRY it is lamp failure, leaving level and charging untouched; for other models
                ' it is an inverted level, where a set bit means level False.
                tmp = statusByte1 And mask
                poutLampadaFail = False
                If (deviceModel = "Alfa 2012 WIS") Then
                    poutLevel = False
                    If tmp > 0 Then
                        poutCharging = True
                    Else
                        poutCharging = False
                    End If
                ElseIf (deviceModel = "iDRY" Or deviceModel = "DRY") Then
                    If tmp > 0 Then
                        poutLampadaFail = True
                    End If
                Else
                    poutCharging = False
                    If tmp > 0 Then
                        poutLevel = False
                    Else
                        poutLevel = True
                    End If
                End If

                '   Set the Standby and Charged status
                mask = 128
                ' Bit 7 is Charged on Alfa 2012 WIS and StandBy on other models. The AC outputs
                ' default to "no AC info, 230 V present".
                tmp = statusByte1 And mask
                poutACInfo = False
                pout230AC = True
                If (deviceModel = "Alfa 2012 WIS") Then
                    poutStandBy = False
                    If tmp > 0 Then
                        poutCharged = True
                    Else
                        poutCharged = False
                    End If
                Else
                    poutCharged = True
                    If tmp > 0 Then
                        poutStandBy = True
                    Else
                        poutStandBy = False
                    End If
                End If
                If deviceModel = "iDRY" OrElse deviceModel = "DRY" Then
                    ' Version and revision are joined as two-digit fields, e.g. version 6 revision
                    ' 27 gives "0627", that is 627, which passes, while 5 and 99 give 599, which
                    ' fails.
                    If CInt(Format(refVersion, "00") & Format(refRevision, "00")) >= 627 Then
                        poutACInfo = True
                        ' On these firmwares bit 7 reports 230 V AC instead of standby, so its
                        ' value moves to pout230AC and standby is forced off.
                        pout230AC = poutStandBy
                        poutStandBy = False
                    End If
                End If

                '   legge lo status bit word 2
                statusByte1 = Convert.ToInt32(pMsg.Substring(12, 4), 16)
                '   Set the last Job in progress
                poutCurrentJob = ""
                '   FCORUNNING
                mask = 1
                ' Job bits 0-8 of the 16-bit word from chars 12-15 are tested in ascending order,
                ' so the highest set bit wins. Example: bits 0 and 8 both set gives CALRUNNING,
                ' and no bit set leaves "".
                tmp = statusByte1 And mask
                If (tmp > 0) Then
                    poutCurrentJob = "FCORUNNING"
                End If
                '   NOT USED, FCOWAIT
                mask = 2
                tmp = statusByte1 And mask
                If (tmp > 0) Then
                    poutCurrentJob = "FCOWAITING"
                End If
                '   MCORUNNING
                mask = 4
                tmp = statusByte1 And mask
                If (tmp > 0) Then
                    poutCurrentJob = "MCORUNNING"
                End If
                '   SATNOMEM
                mask = 8
                tmp = statusByte1 And mask
                If (tmp > 0) Then
                    poutCurrentJob = "SATUPNOMEM"
                End If

                mask = 16
                tmp = statusByte1 And mask
                If (tmp > 0) Then
                    poutCurrentJob = "SATDOWNMEM"
                End If

                '   SATWAIT
                mask = 32
                tmp = statusByte1 And mask
                If (tmp > 0) Then
                    poutCurrentJob = "SATWAITING"
                End If

                '   SATMCO
                mask = 64
                tmp = statusByte1 And mask
                If (tmp > 0) Then
                    poutCurrentJob = "SATMCO"
                End If

                '   SATUPMEM
                mask = 128
                tmp = statusByte1 And mask
                If (tmp > 0) Then
                    poutCurrentJob = "SATUPMEM"
                End If

                '   CALRUNNING
                mask = 256
                tmp = statusByte1 And mask
                If (tmp > 0) Then
                    poutCurrentJob = "CALRUNNING"
                End If

                '   LAVRUNNING
                mask = 512
                tmp = statusByte1 And mask
                ' Bit 9 means tuning on iDRY and DRY, and also on the listed models from firmware
                ' 457, e.g. version 4 revision 57. Otherwise it sets LAVRUNNING, overwriting any
                ' earlier job.
                poutTuning = False
                If (tmp > 0) Then
                    '   se device model = Dry imposto tuning a True altrimenti run a LAVing
                    If (deviceModel = "iDRY" Or deviceModel = "DRY") Then
                        poutTuning = True
                    ElseIf (deviceModel = "Life 2012" Or deviceModel = "Life" Or deviceModel = "iLIFE" Or _
                            deviceModel = "Magic" Or _
                            deviceModel = "CTRLT") Then
                        ' Same two-digit version and revision join as above, compared with 457.
                        If CInt(Format(refVersion, "00") & Format(refRevision, "00")) >= 457 Then
                            poutTuning = True
                        Else
                            poutCurrentJob = "LAVRUNNING"
                        End If
                    Else
                        '   Imposto 
                        poutCurrentJob = "LAVRUNNING"
                    End If
                End If

                '   Set the Saturation temperatures
                mask = 7168
                ' Mask 7168 (0x1C00) isolates bits 10-12 as a 3-bit code. Example: word 0x0C00
                ' gives 3 << 10, so -4 and 44.
                tmp = statusByte1 And mask
                Select Case tmp
                    Case 0 << 10
                        poutSaturationInfTemp = 0
                        poutSaturationSupTemp = 48
                    Case 1 << 10
                        poutSaturationInfTemp = 0
                        poutSaturationSupTemp = 36
                    Case 2 << 10
                        poutSaturationInfTemp = 0
                        poutSaturationSupTemp = 24
                    Case 3 << 10
                        poutSaturationInfTemp = -4
                        poutSaturationSupTemp = 44
                    Case 4 << 10
                        poutSaturationInfTemp = -4
                        poutSaturationSupTemp = 32
                    Case 5 << 10
                        poutSaturationInfTemp = -4
                        poutSaturationSupTemp = 20
                    ' Codes 6 and 7 abort with INVALID. The outputs decoded so far stay assigned,
                    ' and the message has already entered the history.
                    Case Else
                        poutError = "INVALID"
                        Return False
                End Select

                '   Set the Saturation AutoExit option
                mask = 8192
                ' Bit 13 (8192) is saturation auto-exit.
                tmp = statusByte1 And mask
                If (tmp > 0) Then
                    poutSaturationAutoExit = True
                Else
                    poutSaturationAutoExit = False
                End If

                '   Set the sample Temperature stability
                mask = 16384
                ' Bit 14 (16384) means the sample temperature is stable.
                tmp = statusByte1 And mask
                If (tmp > 0) Then
                    poutSampleTemperatureStable = True
                Else
                    poutSampleTemperatureStable = False
                End If

                '   Set the cell Calibration Status (Ko, Ok)
                mask = 32768
                ' Bit 15 (32768) means the cell calibration is OK; both outcomes are logged.
                tmp = statusByte1 And mask
                If (tmp > 0) Then
                    WriteLog("DEBUG", "prf_parseREADMS", "Calibration OK")
                    poutCellCalibrationOk = True
                Else
                    WriteLog("DEBUG", "prf_parseREADMS", "Calibration NOT OK")
                    poutCellCalibrationOk = False
                End If

                '   legge lo Scale.Type and the SampleType
                tmp = Convert.ToInt32(pMsg.Substring(16, 2), 16)

                '   legge lo scale value 
                rawValue = Convert.ToInt32(pMsg.Substring(18, 4), 16)
                ' Scale type 0 means the value is in tenths, e.g. raw 0x04D2 = 1234 gives 123.4.
                ' Values of 3000 or more (raw 30000 or more) get the dashed format. Any other type
                ' is an integer count.
                If tmp = 0 Then
                    poutMeasure = CDec(rawValue) / 10
                    If poutMeasure >= 3000 Then
                        poutScaleFormat = "----,-"
                    Else
                        poutScaleFormat = "###000.0"
                    End If
                Else
                    poutMeasure = rawValue
                    poutScaleFormat = "##0000"
                End If

                '   1.16	Misura con sim silab
                If CBool(pr_data.GetParameter("SIMSTABILAB", False)) AndAlso deviceCurrentStatus = "WORKING" Then

                    ' Under SIMSTABILAB, while the device is WORKING, the measure is scaled for
                    ' DIT or IST, matched against either the procedure name or the analysis type.
                    If deviceCurrentProcedure = "DIT" OrElse _
                       deviceCurrentProcedure = "IST" OrElse _
                       analysisCurrentType = "DIT" OrElse _
                       analysisCurrentType = "IST" Then

                        ' iDRY and iLIFE are scaled only from ISERIESVER 4.7.7; every other model
                        ' is always scaled.
                        If deviceModel = "iDRY" Or deviceModel = "iLIFE" Then
                            If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_data.GetParameter("ISERIESVER", False), "4.7.7") Then
                                poutMeasure = poutMeasure * daDAQRainbowBaseConstants.CO_FCSTABILAB
                            End If
                        Else
                            poutMeasure = poutMeasure * daDAQRainbowBaseConstants.CO_FCSTABILAB
                        End If
                    End If
                End If


                '   read the sample Temperature
                rawValue = Convert.ToInt16(pMsg.Substring(22, 4), 16)
                ' Convert.ToInt16 reads four hex digits as signed two's complement, so "FF38"
                ' gives -200, that is -2.00 degrees.
                poutSampleTemperature = CDec(rawValue) / 100
                '   read the bath Temperature
                rawValue = Convert.ToInt16(pMsg.Substring(26, 4), 16)
                poutBathTemperature = CDec(rawValue) / 100
                '   Read the sample temperature setted 0 - 728
                rawValue = Convert.ToInt16(pMsg.Substring(30, 4), 16)
                ' Also signed 16-bit, but in tenths rather than hundredths.
                poutSampleTemperatureSetted = CDec(rawValue) / 10

                '   read the Actuator Correction Factor Legge solo i primi 10 bit.
                rawCorrectionFactor = Convert.ToInt32(pMsg.Substring(34, 4), 16)
                ' Converted with ToInt32, so all four digits count and the value is unsigned from
                ' 0 to 65535, in tenths.
                poutCorrectionFactor = CDec(rawCorrectionFactor) / 10
                '   Read sample (strip) Counter
                poutSampleCounter = Convert.ToInt32(pMsg.Substring(38, 4), 16)
                '   Read current Dewar sample Temperature
                rawValue = Convert.ToInt16(pMsg.Substring(42, 4), 16)
                ' Signed 16-bit, in tenths.
                poutRoomTemperature = CDec(rawValue) / 10

                '   Imposta lo status = valid
                retValue = True

            Catch ex As Exception
                '   Imposta lo status = Invalid
                poutError = "prf_parseREADMS::: Catched Error :::" + ex.Message
                ' An exception, such as a non-hex digit in a field, leaves retValue False, so the
                ' call returns False with the message text in poutError.
                Exit Try
            End Try
        Else
            '   buttata via. NACK
            Return False
        End If

        ' True only after a complete parse; False if the Try was left through the Catch.
        Return retValue

    End Function

    ''' <summary>
    ''' Always returns False, so no received message is marked for saving.
    ''' </summary>
    Public Function IsRxToSave(ByVal pMsgId As String) As Boolean Implements Interfaces.daStdProtocolInterface.IsRxToSave
        Return False
    End Function

#End Region

    Public Sub New()

        '   MODIFY: 20/09/2011
        pr_readType = "TEXT"
        '   END MODIFY

        Me.pr_checkReadms = False
        ' Consistency checking of the status byte is enabled only when a checkmsg.txt marker file
        ' exists under a folder on the current user's desktop.
        If System.IO.File.Exists(System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "ValdaVo\checkmsg.txt")) Then
            Me.pr_checkReadms = True
        End If
        ' Empty history makes the first full message seed all three slots in the parser.
        Me.pr_lastReadms = ""
        Me.pr_last2Readms = ""
        Me.pr_lastReadmsOk = ""

        pr_statusId = 0
        pr_mclSampleMinFrequency = 1
        Me.pr_mclStarted = False
        ' Starting at -1 keeps the short-message fallback disabled until the counter rises above
        ' zero.
        Me.pr_contatore = -1
        Me.pr_valore1 = ""
        Me.pr_valore2 = ""

        pr_dbUID = ""
        pr_dbPWD = ""
        pr_dbOptions = ""
        pr_dbEnabled = False
        Me.pr_dbClosed = False
        ' prf_parseREADMS reads every device parameter from this object, so it must exist before
        ' any message is parsed.
        pr_data = New Data.daDAQRainbowData()
        pr_dbFunctions = New TeltaVan.Devices.Data.daDAQDBSFunctions()
    End Sub

    ''' <summary>
    ''' Builds a new status object on each call, with DAQCOMMSTATUS set to "RESET ON ERROR".
    ''' </summary>
    Public Function GetResetErrorMsg() As Object Implements Interfaces.daStdProtocolInterface.GetResetErrorMsg
        Dim resetMsg As New Data.daDAQCommStatus()

        resetMsg.SetParameter("DAQCOMMSTATUS", "RESET ON ERROR", False)
        Return resetMsg
    End Function

End Class
End Namespace
