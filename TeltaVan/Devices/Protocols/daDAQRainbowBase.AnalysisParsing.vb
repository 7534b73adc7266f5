' Decodes reply messages from Rainbow-family instruments into typed values returned through ByRef
' parameters, reporting problems in a poutError text instead of throwing. The measurement and
' status replies are fixed-position strings of hexadecimal fields. The parse functions slice them
' by offset, scale some by 10 or 100, and return True only when every field converts. The history
' reply is instead split on asterisks and may trigger a project import into the database. Shared
' state is the parameter store pr_data, which supplies the simulated conditioning settings and
' database names, and pr_dbFunctions with the pr_dbEnabled flag, which history parsing opens on
' demand and status parsing can change.
Imports TeltaVan.Interfaces
Imports TeltaVan.Devices.Data

Namespace Devices.Protocols

    '------------------------------------------------------------------------------
    ''' <summary>
    ''' Protocollo base Rainbow
    ''' </summary>
    ''' <remarks></remarks>
    Partial Public MustInherit Class daDAQRainbowBase
        Implements daStdProtocolInterface


#Region " Private Member (Data) "

        '------------------------------------------------------------------------------
        '------------------------------------------------------------------------------
        '------------------------------------------------------------------------------
        '------------------------------------------------------------------------------
        '------------------------------------------------------------------------------
        '-----------------------------------------------

#End Region

#Region " daStdProtocolInterface "

        ''' <summary>
        ''' Parses one history record split on asterisks. Field 0 must be "HISDAT", field 1 is
        ''' either the end marker or an identifier returned in poutData2, and field 2 is handed to
        ''' the database import. poutEvent, poutData1 and poutData2 are left untouched when the
        ''' message is too short or not a HISDAT record, and poutData2 is also left untouched on the
        ''' end marker, so callers should check poutValid and poutEnd before reading them.
        ''' </summary>
        Protected Overridable Sub prs_parseProjectsHISTORY(ByVal pMsg As String, _
                                                           ByVal pCommand As String, _
                                                           ByRef poutEvent As String, _
                                                           ByRef poutData1 As String, _
                                                           ByRef poutData2 As String, _
                                                           ByRef poutError As String, _
                                                           ByRef poutValid As Boolean, _
                                                           ByRef poutEnd As Boolean)

            ' Outputs are reset first, so a message rejected by the length test below comes back
            ' not valid, not ended and with an empty error.
            poutValid = False
            poutError = vbNullString
            poutEnd = False
            ' Fewer than three characters cannot hold the record tag, so the call returns with
            ' poutValid False and no error text.
            If pMsg.Length < 3 Then Exit Sub
            Try
                Dim pk() As String
                poutError = "INVALID"
                ' If the split yields fewer fields than are read below, reading pk(1) raises an
                ' exception that the outer Catch turns into error text; a missing pk(2) is
                ' absorbed by the inner Try.
                pk = pMsg.Split("*"c)
                Select Case pk(0)
                    Case "HISDAT"
                        'eventi
                        poutEvent = vbNullString
                        poutData1 = "0004"
                        poutValid = True
                        poutError = vbNullString
                        ' Both sides are strings, so this is a text comparison rather than a
                        ' numeric one: "9999990" ends the history while "1000000" does not,
                        ' because "1" sorts before "9".
                        If pk(1) >= "999999" Then
                            poutEnd = True
                        Else
                            poutEnd = False
                            poutData2 = pk(1)
                            'se il DB è disabilitato provo ad abilitarlo
                            If (Not pr_dbEnabled) OrElse (Not pr_dbFunctions.IsOpened()) Then
                                'apro il DB
                                If pr_dbFunctions.OpenDB(CStr(pr_data.GetParameter("DBSERVER", False)), pr_dbUID, pr_dbPWD, CStr(pr_data.GetParameter("DBNAME", False)), pr_dbOptions) Then
                                    'abilito l'update DB
                                    pr_dbEnabled = True
                                Else
                                    'disabilito l'update DB
                                    pr_dbEnabled = False
                                End If
                            End If
                            ' pr_dbEnabled reflects the open attempt just above. The connection is
                            ' retried on every non-final HISDAT record while disabled or closed,
                            ' using DBSERVER and DBNAME from the parameter store, so a failed open
                            ' only skips the import for this record.
                            If pr_dbEnabled Then
                                Try
                                    ' Import exceptions are swallowed, so a project that fails to
                                    ' import leaves the record valid and the history transfer
                                    ' continues.
                                    pr_dbFunctions.ImportProject(pk(2))

                                Catch ex As Exception

                                End Try
                            End If
                        End If
                    Case Else
                        ' Any other leading tag means the reply does not match a history request;
                        ' poutValid stays False.
                        poutError = "SYNC ERROR"
                End Select
            Catch ex As Exception
                ' Exceptions, such as one from a record with no second field, end up here with
                ' their message appended to the method name.
                poutError = "prf_parseProjectsHISTORY::: Catched Error :::" & ex.Message
            End Try

        End Sub

#End Region

#Region " Misura "


        ''' <summary>
        ''' Decodes a READANDATA reply by fixed character offsets: 0-5 command, 6-7 data number, 8-9
        ''' analysis code, 10-11 MC scale flag, 12-15 MC measure, 16-19 MC temperature, 24-25 SAT
        ''' scale flag, 26-33 the two SAT measures, 34-37 sample temperature. Characters 20-23 and
        ''' those past 37 are not read. On failure it returns False with "NACK" for a short message
        ''' or with the exception text, and outputs assigned before the failing field keep their new
        ''' values.
        ''' </summary>
        Protected Overridable Function prf_parseREADANDATA(ByVal pMsg As String, _
                                                           ByRef poutError As String, _
                                                           ByRef poutCommand As String, _
                                                           ByRef poutDataNumber As Int16, _
                                                           ByRef poutAnalysisType As String, _
                                                           ByRef poutMCScaleFormat As String, _
                                                           ByRef poutMCMeasure As Decimal, _
                                                           ByRef poutMCTemperature As Decimal, _
                                                           ByRef poutSATScaleFormat As String, _
                                                           ByRef poutSATMeasureWithKHT As Decimal, _
                                                           ByRef poutSATMeasureWithoutKHT As Decimal, _
                                                           ByRef poutSampleTemperature As Decimal) As Boolean

            '[02.1][READANDATA][Data Nr][Analysis][][CorrectFact][]
            '[04abcd][2-6][h][h][min][min][MC Scale][0000-9999][SAT Scale][0000-9999][0000-9999][0000-9999]

            '- Analysis Type(02): 
            '   00 Moisture content analysis
            '   02 Crucial Moisture content analysis
            '   05 Free swell test analysis
            '   06 Interrupted swell test part 1 analysis
            '   07 Interrupted swell test part 2 analysis
            '   Other Saturation analysis

            poutError = "NACK"

            '[02.1][READANDATA][Data Nr][Analysis][][CorrectFact][]
            '[04abcd][2-6][cd][cd][cd][cd][cd][cd][cd][cd][cd][cd]
            If pMsg.Length < 47 Then Return False

            ' iVal is reused for every field. Four-digit measures go through Convert.ToInt32 and
            ' stay within 0 to 65535, while temperatures go through Convert.ToInt16, which reads
            ' four hex digits as two's complement and so can yield negatives.
            Dim iVal As Int32
            Try

                ' Cleared before parsing so that a successful return carries an empty error.
                poutError = vbNullString

                'lettura dei byte del messaggio dati
                poutCommand = pMsg.Substring(0, 6)
                ' Two hex digits give a data number from 0 to 255; for example "1F" gives 31.
                poutDataNumber = Convert.ToInt16(pMsg.Substring(6, 2), 16)
                ' Codes 06 and 07 both map to "IST", and any other text, including non-hex
                ' characters, falls through to "SAT" without an error.
                If pMsg.Substring(8, 2) = "00" Then
                    poutAnalysisType = "MCO"
                ElseIf pMsg.Substring(8, 2) = "02" Then
                    poutAnalysisType = "MCC"
                ElseIf pMsg.Substring(8, 2) = "05" Then
                    poutAnalysisType = "FST"
                ElseIf pMsg.Substring(8, 2) = "06" Then
                    poutAnalysisType = "IST"
                ElseIf pMsg.Substring(8, 2) = "07" Then
                    poutAnalysisType = "IST"
                Else
                    poutAnalysisType = "SAT"
                End If
                ' Any nonzero two-digit scale flag selects the whole-number format; only zero
                ' selects one decimal place.
                iVal = Convert.ToInt16(pMsg.Substring(10, 2), 16)
                If iVal = 0 Then
                    poutMCScaleFormat = "###000.0"
                    iVal = Convert.ToInt32(pMsg.Substring(12, 4), 16)
                    ' Example: flag "00" and measure "04D2" give 1234 / 10 = 123.4 with format
                    ' "###000.0"; with a nonzero flag the same digits give 1234 and format
                    ' "##0000".
                    poutMCMeasure = CDec(iVal) / 10
                Else
                    poutMCScaleFormat = "##0000"
                    iVal = Convert.ToInt32(pMsg.Substring(12, 4), 16)
                    poutMCMeasure = CDec(iVal)
                End If
                '-- temperatura
                iVal = Convert.ToInt16(pMsg.Substring(16, 4), 16)
                ' Scaled to hundredths and signed: "0960" gives 2400 / 100 = 24.00, and "FF38"
                ' gives -200 / 100 = -2.00.
                poutMCTemperature = CDec(iVal) / 100
                ' The SAT block has its own scale flag, read independently of the MC flag, and it
                ' governs both SAT measures.
                iVal = Convert.ToInt16(pMsg.Substring(24, 2), 16)
                If iVal = 0 Then
                    poutSATScaleFormat = "###000.0"
                    iVal = Convert.ToInt32(pMsg.Substring(26, 4), 16)
                    poutSATMeasureWithKHT = CDec(iVal) / 10
                    iVal = Convert.ToInt32(pMsg.Substring(30, 4), 16)
                    poutSATMeasureWithoutKHT = CDec(iVal) / 10
                Else
                    poutSATScaleFormat = "##0000"
                    iVal = Convert.ToInt32(pMsg.Substring(26, 4), 16)
                    poutSATMeasureWithKHT = CDec(iVal)
                    iVal = Convert.ToInt32(pMsg.Substring(30, 4), 16)
                    poutSATMeasureWithoutKHT = CDec(iVal)
                End If
                iVal = Convert.ToInt16(pMsg.Substring(34, 4), 16)
                ' Uses the same signed, divide-by-100 decoding as the MC temperature.
                poutSampleTemperature = CDec(iVal) / 100

                'Simulation Istantaneous Conditioning -------------------------------
                If (pr_data.GetParameter("SIMSTABILAB", False)) AndAlso (poutAnalysisType = "IST") Then
                    ' The simulated conditioning factor applies only when SIMSTABILAB is set and
                    ' the analysis is IST. iDRY and iLIFE get it only when ISERIESVER is at least
                    ' 4.7.7, and every other model always gets it; the temperatures are never
                    ' scaled.
                    If (pr_data.GetParameter("DEVICEMODEL", False) = "iDRY") Or _
                       (pr_data.GetParameter("DEVICEMODEL", False) = "iLIFE") Then
                        If daDAQConfiguration.VersionAtLeast(pr_data.GetParameter("ISERIESVER", False), "4.7.7") Then
                            poutMCMeasure *= daDAQRainbowBaseConstants.CO_FCSTABILAB
                            poutSATMeasureWithKHT *= daDAQRainbowBaseConstants.CO_FCSTABILAB
                            poutSATMeasureWithoutKHT *= daDAQRainbowBaseConstants.CO_FCSTABILAB
                        End If

                    Else
                        poutMCMeasure *= daDAQRainbowBaseConstants.CO_FCSTABILAB
                        poutSATMeasureWithKHT *= daDAQRainbowBaseConstants.CO_FCSTABILAB
                        poutSATMeasureWithoutKHT *= daDAQRainbowBaseConstants.CO_FCSTABILAB
                    End If
                End If
                '--------------------------------------------------------------------

                Return True

            Catch ex As Exception
                ' Any conversion failure, such as non-hex digits or a value outside the target
                ' type, lands here, and the method then returns False.
                poutError = "prf_parseREADANDATA::: Catched Error :::" & ex.Message
            End Try

            ' Reached only after an exception.
            Return False

        End Function

        ''' <summary>
        ''' Decodes a READAN result reply, accepted only when it is at least 47 characters long with
        ''' "A" at index 46. Fields by offset: 0-5 command, 6-7 data number, 10-11 analysis code,
        ''' 20-23 correction factor, 24-25 scale flag, 26-29 start, 30-33 end, 34-37 precipitation,
        ''' 38-41 saturation temperature, 42-45 sample time.
        ''' </summary>
        Protected Overridable Function prf_parseREADAN(ByVal pMsg As String, _
                                                       ByRef poutError As String, _
                                                       ByRef poutCommand As String, _
                                                       ByRef poutDataNumber As Int16, _
                                                       ByRef poutAnalysisType As String, _
                                                       ByRef poutAnalysisTime As Date, _
                                                       ByRef poutCorrectionFactor As Decimal, _
                                                       ByRef poutScaleFormat As String, _
                                                       ByRef poutStartMeasure As Decimal, _
                                                       ByRef poutEndMeasure As Decimal, _
                                                       ByRef poutPrecipitation As Decimal, _
                                                       ByRef poutSaturationTemperature As Decimal, _
                                                       ByRef poutSampleTime As Int32) As Boolean

            '[01.1][READAN][Data Nr][Analysis][Begin time][End time][CorrectFact][SAT Scale][Start Scale][End Scale][Start][End][Precipit.][Temp.][Time][]
            '[04abcd][2-6][h][h][min][min][cd][cd][][]

            '- Analysis Type(02): 
            '   00 Moisture content analysis
            '   02 Crucial Moisture content analysis
            '   05 Free swell test analysis
            '   06 Interrupted swell test part 1 analysis
            '   07 Interrupted swell test part 2 analysis
            '   Other Saturation analysis

            poutError = "NACK"

            '[01.1][READAN][Data Nr][Analysis][Begin time][End time][CorrectFact][SAT Scale][Start Scale][End Scale][Start][End][Precipit.][Temp.][Time][]
            '[04abcd][2-6][h][h][min][min][cd][cd][][]
            'lunghezza dei data sentences letti
            If pMsg.Length < 47 Then Return False

            ' The length test above guarantees that index 46 exists; without the "A" marker the
            ' method returns False and poutError stays "NACK".
            Dim iVal As Int32
            If pMsg.Substring(46, 1) = "A" Then
                Try

                    poutError = vbNullString

                    'lettura dei byte del messaggio dati
                    poutCommand = pMsg.Substring(0, 6)
                    poutDataNumber = Convert.ToInt16(pMsg.Substring(6, 2), 16)
                    ' Uses the same code table as READANDATA, but the code is read from offset 10
                    ' instead of 8.
                    If pMsg.Substring(10, 2) = "00" Then
                        poutAnalysisType = "MCO"
                    ElseIf pMsg.Substring(10, 2) = "02" Then
                        poutAnalysisType = "MCC"
                    ElseIf pMsg.Substring(10, 2) = "05" Then
                        poutAnalysisType = "FST"
                    ElseIf pMsg.Substring(10, 2) = "06" Then
                        poutAnalysisType = "IST"
                    ElseIf pMsg.Substring(10, 2) = "07" Then
                        poutAnalysisType = "IST"
                    Else
                        poutAnalysisType = "SAT"
                    End If
                    '------------------------------------------------------
                    poutAnalysisTime = Now
                    '------------------------------------------------------
                    iVal = Convert.ToInt32(pMsg.Substring(20, 4), 16)
                    ' The analysis time is the host clock at parse time, not a value from the
                    ' message. The correction factor always has one decimal regardless of the
                    ' scale flag: "0064" gives 10.0.
                    poutCorrectionFactor = CDec(iVal) / 10
                    iVal = Convert.ToInt16(pMsg.Substring(24, 2), 16)
                    ' The scale flag governs start, end and precipitation together. With zero all
                    ' three are tenths, for example "01F4" gives 50.0; otherwise they are whole
                    ' numbers.
                    If iVal = 0 Then
                        poutScaleFormat = "###000.0"
                        iVal = Convert.ToInt32(pMsg.Substring(26, 4), 16)
                        poutStartMeasure = CDec(iVal) / 10
                        iVal = Convert.ToInt32(pMsg.Substring(30, 4), 16)
                        poutEndMeasure = CDec(iVal) / 10
                        iVal = Convert.ToInt32(pMsg.Substring(34, 4), 16)
                        poutPrecipitation = CDec(iVal) / 10
                    Else
                        poutScaleFormat = "##0000"
                        iVal = Convert.ToInt32(pMsg.Substring(26, 4), 16)
                        poutStartMeasure = CDec(iVal)
                        iVal = Convert.ToInt32(pMsg.Substring(30, 4), 16)
                        poutEndMeasure = CDec(iVal)
                        iVal = Convert.ToInt32(pMsg.Substring(34, 4), 16)
                        poutPrecipitation = CDec(iVal)
                    End If
                    iVal = Convert.ToInt16(pMsg.Substring(38, 4), 16)
                    ' Signed hundredths, as with the other temperatures: "FE0C" gives -500 / 100 =
                    ' -5.00.
                    poutSaturationTemperature = CDec(iVal) / 100
                    iVal = Convert.ToInt32(pMsg.Substring(42, 4), 16)
                    ' The value is read as unsigned (0 to 65535), so only a zero time is replaced
                    ' by 1, which keeps the sample time positive; "003C" gives 60.
                    If iVal > 0 Then
                        poutSampleTime = iVal
                    Else
                        poutSampleTime = 1
                    End If

                    'Simulation Test Istantaneous Conditioning -------------------------------
                    If (pr_data.GetParameter("SIMSTABILAB", False)) AndAlso (poutAnalysisType = "IST") Then

                        ' Follows the same simulated-correction rule as READANDATA, here applied
                        ' to start, end and precipitation; the correction factor, temperature and
                        ' sample time are not scaled.
                        If pr_data.GetParameter("DEVICEMODEL", False) = "iDRY" Or _
                           pr_data.GetParameter("DEVICEMODEL", False) = "iLIFE" Then

                            If daDAQConfiguration.VersionAtLeast(pr_data.GetParameter("ISERIESVER", False), "4.7.7") Then
                                poutStartMeasure *= daDAQRainbowBaseConstants.CO_FCSTABILAB
                                poutEndMeasure *= daDAQRainbowBaseConstants.CO_FCSTABILAB
                                poutPrecipitation *= daDAQRainbowBaseConstants.CO_FCSTABILAB
                            End If

                        Else

                            poutStartMeasure *= daDAQRainbowBaseConstants.CO_FCSTABILAB
                            poutEndMeasure *= daDAQRainbowBaseConstants.CO_FCSTABILAB
                            poutPrecipitation *= daDAQRainbowBaseConstants.CO_FCSTABILAB
                        End If
                    End If
                    '--------------------------------------------------------------------------

                    Return True

                Catch ex As Exception
                    ' Conversion failures return False with this text, and fields decoded before
                    ' the failing one keep their new values.
                    poutError = "prf_parseREADAN::: Catched Error :::" & ex.Message
                End Try
            End If

            ' Reached when the "A" marker is absent or after an exception.
            Return False

        End Function

        ''' <summary>
        ''' Decodes a READST status reply into firmware, serial, build date, model and calibration
        ''' values, under the same rule as READAN: at least 47 characters with "A" at index 46.
        ''' pMagicEnabled switches between two model tables; when it is True, only model code "0"
        ''' yields a named model and every other code yields "Disabled".
        ''' </summary>
        Protected Overridable Function prf_parseREADST(ByVal pMsg As String, _
                                                       ByVal pMagicEnabled As Boolean, _
                                                       ByRef poutError As String, _
                                                       ByRef poutCommand As String, _
                                                       ByRef poutVersionFW As Int16, _
                                                       ByRef poutRevisionFW As Int16, _
                                                       ByRef poutSerial As String, _
                                                       ByRef poutCreateYear As Int16, _
                                                       ByRef poutCreateMonth As Int16, _
                                                       ByRef poutDeviceModel As String, _
                                                       ByRef poutSampleBias As Int16, _
                                                       ByRef poutSampleSlope As Int16, _
                                                       ByRef poutSampleOffset As Decimal, _
                                                       ByRef poutBathBias As Int16, _
                                                       ByRef poutBathSlope As Int16, _
                                                       ByRef poutBathOffset As Decimal, _
                                                       ByRef poutNTC As Decimal) As Boolean

            '[01.1][READAND][Data Nr][Serial][VersionFW][RevFW][][Sample Bias][Sample Slope][Sample offset][dish bias][dish slope][dish offset][NTC]
            '[04abcd][2-6][h][h][min][min][cd][cd][][]

            poutError = "NACK"

            '[01.1][READAND][Data Nr][Serial][VersionFW][RevFW][][Sample Bias][Sample Slope][Sample offset][dish bias][dish slope][dish offset][NTC]
            '[04abcd][2-6][cd][cd][cd][cd][cd][cd][cd][cd][cd][cd]
            'lunghezza dei data sentences letti
            If pMsg.Length < 47 Then Return False

            Dim iVal As Int32
            ' parseOK is set only after the last field converts, so an exception or a missing "A"
            ' marker returns False.
            Dim parseOK As Boolean = False
            If pMsg.Substring(46, 1) = "A" Then
                Try

                    poutError = vbNullString

                    'lettura dei byte del messaggio dati
                    poutCommand = pMsg.Substring(0, 6)
                    ' The version is a single hex digit (0 to 15) at offset 8, and the revision is
                    ' the two digits at 9-10; for example "1" and "2A" give 1 and 42.
                    poutVersionFW = Convert.ToInt16(pMsg.Substring(8, 1), 16)
                    poutRevisionFW = Convert.ToInt16(pMsg.Substring(9, 2), 16)
                    ' The serial is kept as the raw four characters without conversion, so any
                    ' text is accepted here.
                    poutSerial = pMsg.Substring(11, 4)
                    ' Year and month are two hex digits each, giving 0 to 255; for example "0C"
                    ' gives 12. Neither value is range-checked.
                    poutCreateYear = Convert.ToInt16(pMsg.Substring(15, 2), 16)
                    poutCreateMonth = Convert.ToInt16(pMsg.Substring(17, 2), 16)
                    ' The model is chosen from the single character at offset 19, compared as
                    ' text.
                    Select Case pMsg.Substring(19, 1)
                        Case "0"
                            ' Code "0" is accepted as "Magic" either by the flag or by a file
                            ' named testmagic.txt on the current user's desktop; choosing it also
                            ' sets AreaEnabled False on pr_dbFunctions as a side effect of
                            ' parsing.
                            If pMagicEnabled OrElse IO.File.Exists(IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "testmagic.txt")) Then
                                poutDeviceModel = "Magic"
                                pr_dbFunctions.AreaEnabled = False
                            Else
                                ' Without either condition, a device coded "0" is reported as
                                ' "Disabled" instead of failing the parse, and the method still
                                ' returns True.
                                poutDeviceModel = "Disabled"
                            End If
                        Case "1"
                            If pMagicEnabled Then
                                poutDeviceModel = "Disabled"
                            Else
                                poutDeviceModel = "Life"
                            End If
                        Case "2"
                            If pMagicEnabled Then
                                poutDeviceModel = "Disabled"
                            Else
                                poutDeviceModel = "CTRLT"
                            End If
                        Case "3"
                            If pMagicEnabled Then
                                poutDeviceModel = "Disabled"
                            Else
                                poutDeviceModel = "Life 2012"
                            End If
                        Case "4"
                            If pMagicEnabled Then
                                poutDeviceModel = "Disabled"
                            Else
                                poutDeviceModel = "Alfa 2012 WIS"
                            End If
                        Case "5"
                            If pMagicEnabled Then
                                poutDeviceModel = "Disabled"
                            Else
                                poutDeviceModel = "Bath"
                            End If
                        Case "6"
                            If pMagicEnabled Then
                                poutDeviceModel = "Disabled"
                            Else
                                poutDeviceModel = "iLIFE"
                            End If
                        Case "7"
                            If pMagicEnabled Then
                                poutDeviceModel = "Disabled"
                            Else
                                poutDeviceModel = "iDRY"
                            End If
                        Case "8"
                            If pMagicEnabled Then
                                poutDeviceModel = "Disabled"
                            Else
                                poutDeviceModel = "iBATH"
                            End If
                        Case "9"
                            If pMagicEnabled Then
                                poutDeviceModel = "Disabled"
                            Else
                                poutDeviceModel = "DRY"
                            End If
                        ' Outside Magic mode, unlisted codes, including letters, map to the
                        ' generic "Rainbow" model.
                        Case Else
                            If pMagicEnabled Then
                                poutDeviceModel = "Disabled"
                            Else
                                poutDeviceModel = "Rainbow"
                            End If
                    End Select
                    ' Bias and slope are four hex digits read as a signed Int16, so "FFFF" gives
                    ' -1.
                    poutSampleBias = Convert.ToInt16(pMsg.Substring(20, 4), 16)
                    poutSampleSlope = Convert.ToInt16(pMsg.Substring(24, 4), 16)
                    iVal = Convert.ToInt16(pMsg.Substring(28, 4), 16)
                    ' Offsets are signed hundredths: "FF9C" gives -100 / 100 = -1.00.
                    poutSampleOffset = CDec(iVal) / 100
                    poutBathBias = Convert.ToInt16(pMsg.Substring(32, 4), 16)
                    poutBathSlope = Convert.ToInt16(pMsg.Substring(36, 4), 16)
                    iVal = Convert.ToInt16(pMsg.Substring(40, 4), 16)
                    poutBathOffset = CDec(iVal) / 100
                    ' NTC is two hex digits read as a signed byte and scaled to tenths: "F6" gives
                    ' -10 / 10 = -1.0, and "32" gives 5.0.
                    iVal = Convert.ToSByte(pMsg.Substring(44, 2), 16)
                    poutNTC = CDec(iVal) / 10

                    parseOK = True

                Catch ex As Exception
                    ' The error text names the method, and parseOK stays False.
                    poutError = "prf_parseREADST::: Catched Error :::" & ex.Message
                End Try
            End If
            Return parseOK


        End Function

#End Region

    End Class

End Namespace
