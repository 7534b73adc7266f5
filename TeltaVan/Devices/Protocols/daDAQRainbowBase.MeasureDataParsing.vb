' Collects measurement samples for an MCL or DIT analysis and decides when acquisition has run
' long enough or become stable. It also decodes fixed-layout ASCII reply messages into typed
' parameter values. The sample routine keeps its state in pr_data parameters (the ANALYSISSAMPLES
' array, counters, end measure, stability and duration flags) and in the fields pr_msgRicevuti,
' pr_startStabTime and pr_startStabValue. Calls must therefore arrive in measurement order on one
' instance, and this code never resets the counter. The parser reads one reply for one named
' parameter and reports the outcome through poutValid and poutError as well as its return value.
Imports TeltaVan.Devices.Data
Imports TeltaVan.Interfaces

Namespace Devices.Protocols
    Partial Public MustInherit Class daDAQRainbowBase
        Implements daStdProtocolInterface

#Region "Scale Base functions"
        '-------------------------------------------------------------------------------
        '////////////////////////// RAINBOW BASE SCALE COMMANDS \\\\\\\\\\\\\\\\\\\\\\\
        '-------------------------------------------------------------------------------


#End Region


#Region "protected"
#End Region
#Region "private"

#End Region
#Region "Menu functions"
#End Region

#Region "Analysis fuctions"
        ''' <summary>
        ''' Appends pMeasure as a new sample unless it repeats too soon, updates the analysis
        ''' summary parameters, then checks stability and duration. Samples live at indices
        ''' 1..pr_msgRicevuti, and index 0 is never written. Once an end condition is met, the
        ''' result comes from the precipitation threshold chain below. Otherwise the result is True.
        ''' </summary>
        Protected Function prf_addMCLMeasure(pMeasure As Decimal, pScaleFormat As String, pTemperature As Decimal) As Boolean
            ' absMC holds the absolute precipitation and is narrowed as each threshold passes.
            ' dimMC holds the threshold currently being compared.
            Dim absMC As Decimal
            Dim dimMC As Decimal
            'add MC to analisys queue

            Dim newAnalysisSamples As TeltaVan.Devices.Data.daDAQAnalysisSample() = pr_data.GetParameter("ANALYSISSAMPLES", False)
            ' Baseline measure read from ANALYSISSTARTMEASURE. The precipitation is pMeasure minus
            ' this value, and each threshold test also requires the baseline to exceed the
            ' threshold.
            Dim startMCLMeas As Decimal

            ' From the second stored sample on, a reading that is not below the last stored one
            ' and arrives within MCLSAMPLETIME seconds is dropped. For example, with the last
            ' stored value 12.0 at 10:00:00, MCLSAMPLETIME 30 and a reading of 12.4 at 10:00:20,
            ' nothing is stored and True is returned. A lower reading is always stored.
            If pr_msgRicevuti > 1 Then
                'se acqusizione non conclusa controllo se il nuovo valore
                '   è = precedente se lo è
                If newAnalysisSamples(pr_msgRicevuti).MCMeasure <= pMeasure Then
                    'verify time> MCLsampletime
                    If DateDiff("s", newAnalysisSamples(pr_msgRicevuti).SampleDateTime, Now) < pr_data.GetParameter("MCLSAMPLETIME", False) Then
                        'do not save in order to avoid new analysis
                        Return True
                    End If
                End If

            Else
                'start MCL stability check
                pr_startStabTime = Now
                ' With zero or one samples stored, the stability window restarts at this reading.
                ' The window comparison below therefore begins from the first real value.
                pr_startStabValue = pMeasure
            End If

            ' The counter is raised before storing, so the new sample goes in the next 1-based
            ' slot. When the counter reaches the last usable index, the array doubles around it.
            ' For example, an array of length 10 with the counter at 9 is re-dimensioned to upper
            ' bound 18, giving length 19, and existing samples are kept.
            pr_msgRicevuti += 1

            'increase analysisSample array
            If pr_msgRicevuti >= newAnalysisSamples.Length - 1 Then ReDim Preserve newAnalysisSamples(pr_msgRicevuti * 2)
            newAnalysisSamples(pr_msgRicevuti) = New daDAQAnalysisSample
            ' Any ANALYSISTYPE other than "DIT" is recorded on the sample as "MCL". The end test
            ' further down compares against the literal "MCL" separately.
            If pr_data.GetParameter("ANALYSISTYPE", False) = "DIT" Then
                newAnalysisSamples(pr_msgRicevuti).AnalysisType = "DIT"
            Else
                newAnalysisSamples(pr_msgRicevuti).AnalysisType = "MCL"
            End If

            ' Each sample keeps pTemperature twice, as MCTemperature and as SampleTemperature.
            ' SampleNumber equals its array index.
            newAnalysisSamples(pr_msgRicevuti).MCScaleFormat = pScaleFormat
            newAnalysisSamples(pr_msgRicevuti).MCMeasure = pMeasure
            newAnalysisSamples(pr_msgRicevuti).MCTemperature = pTemperature
            newAnalysisSamples(pr_msgRicevuti).SampleDateTime = Now
            newAnalysisSamples(pr_msgRicevuti).SampleNumber = pr_msgRicevuti
            newAnalysisSamples(pr_msgRicevuti).SampleTemperature = pTemperature
            'ANALYSISSTARTMEASURE 
            'ANALYSISENDMEASURE 
            'ANALYSISPRECIPITATION
            startMCLMeas = pr_data.GetParameter("ANALYSISSTARTMEASURE", False)
            ' The summary parameters are rewritten on every stored sample, so they always describe
            ' the latest reading. Writing ANALYSISSAMPLES back is needed because ReDim Preserve
            ' may have replaced the array with a new one.
            pr_data.SetParameter("ANALYSISENDMEASURE", pMeasure, False)
            pr_data.SetParameter("ANALYSISENDDATETIME", Now, False)
            ' The sign is kept here. For example, a start of 40 and a measure of 33 give -7, and
            ' the threshold chain works on its absolute value.
            pr_data.SetParameter("ANALYSISPRECIPITATION", pMeasure - startMCLMeas, False)
            pr_data.SetParameter("ANALYSISSAMPLECOUNT", pr_msgRicevuti, False)
            pr_data.SetParameter("SAMPLECOUNTER", pr_msgRicevuti, False)
            pr_data.SetParameter("ANALYSISSAMPLES", newAnalysisSamples, False)


            'simulazione laboratorio
            If pr_data.GetParameter("SIMSTABILAB", False) Then
                ' The laboratory simulation flag is copied into the analysis-scoped parameter on
                ' every stored sample.
                pr_data.SetParameter("ANALYSISSIMSTABILAB", True, False)
            Else
                pr_data.SetParameter("ANALYSISSIMSTABILAB", False, False)
            End If

            ' The stability and duration checks need at least two samples, because duration is
            ' measured from sample 1 to the newest sample.
            If pr_msgRicevuti > 1 Then
                'check stability
                Dim mclStabilityEnd As Boolean = False
                ' The reading stays in the stability window while it is within MCLSTABILITYRANGE
                ' of the window's first value. For example, with a range of 0.5, a window value of
                ' 10.0 and a reading of 10.3, the difference of 0.3 is inside the window. The
                ' window reports stability once MCLSTABILITYTIME seconds have elapsed since it
                ' started.
                If Math.Abs(pr_startStabValue - pMeasure) <= pr_data.GetParameter("MCLSTABILITYRANGE", False) Then
                    ' Elapsed time counts from the window start, not from sample 1. Any reading
                    ' outside the range restarts both the start time and the start value.
                    If DateDiff("s", pr_startStabTime, Now) >= pr_data.GetParameter("MCLSTABILITYTIME", False) Then
                        mclStabilityEnd = True
                    End If
                Else
                    'reset stability start values
                    pr_startStabTime = Now
                    pr_startStabValue = pMeasure
                End If
                ' MCLSTABILITY is False on every sample that does not complete a full in-range
                ' window. It is not latched.
                pr_data.SetParameter("MCLSTABILITY", mclStabilityEnd, False)


                'check duration
                If pr_data.GetParameter("ANALYSISTYPE", False) = "DIT" Then
                    ' DIT uses a fixed limit of 14400 seconds between the first and newest sample
                    ' timestamps. MCLDURATION is ignored for DIT.
                    If DateDiff(DateInterval.Second, newAnalysisSamples(1).SampleDateTime, newAnalysisSamples(pr_msgRicevuti).SampleDateTime) >= 14400 Then
                        pr_data.SetParameter("MCLDURATIONEND", True, False)
                    Else
                        pr_data.SetParameter("MCLDURATIONEND", False, False)
                    End If
                Else
                    ' For every type other than DIT, the limit comes from MCLDURATION in seconds.
                    If DateDiff(DateInterval.Second, newAnalysisSamples(1).SampleDateTime, newAnalysisSamples(pr_msgRicevuti).SampleDateTime) >= pr_data.GetParameter("MCLDURATION", False) Then
                        pr_data.SetParameter("MCLDURATIONEND", True, False)
                    Else
                        pr_data.SetParameter("MCLDURATIONEND", False, False)
                    End If
                End If

                ' Acquisition ends for DIT after 14400 s. For the exact type "MCL", it ends when
                ' the window is stable and the MCLSTABILITYEND parameter is also true, or when
                ' MCLDURATION is reached. Any other ANALYSISTYPE never enters this branch, even
                ' though MCLDURATIONEND may already be True.
                If ((pr_data.GetParameter("ANALYSISTYPE", False) = "DIT" AndAlso DateDiff(DateInterval.Second, newAnalysisSamples(1).SampleDateTime, newAnalysisSamples(pr_msgRicevuti).SampleDateTime) >= 14400) OrElse (pr_data.GetParameter("ANALYSISTYPE", False) = "MCL" AndAlso ((mclStabilityEnd And pr_data.GetParameter("MCLSTABILITYEND", False)) OrElse (DateDiff(DateInterval.Second, newAnalysisSamples(1).SampleDateTime, newAnalysisSamples(pr_msgRicevuti).SampleDateTime) >= pr_data.GetParameter("MCLDURATION", False))))) Then
                    'se uno dei parametri soglias è raggiunto allora tutti i successivi lo saranno
                    'quindi proseguo senza ciclo while
                    pr_data.SetParameter("ANALYSISSAMPLESRUN", True, False)

                    'stop acquiring
                    dimMC = pr_data.GetParameter("ANALYSISPRECIPITATION", False)
                    ' The threshold chain compares the magnitude of the precipitation, so a rise
                    ' and a fall of equal size are treated alike.
                    absMC = Math.Abs(dimMC)

                    'verify <5
                    If absMC < 5 Then
                        ' A magnitude below 5 returns False before any of the configured
                        ' thresholds are read.
                        Return False
                    End If

                    'verify <MC4
                    dimMC = CType(pr_data.GetParameter("ANALYSISPRECIPITATION4", False), Decimal)
                    ' To pass each stage, the magnitude must be at most the stage threshold and
                    ' the baseline must be above it. Failing any stage returns True. For example,
                    ' with absMC 7, ANALYSISPRECIPITATION4 10 and a start of 40, the chain moves
                    ' on with absMC set to 10.
                    If absMC <= dimMC And startMCLMeas > dimMC Then
                        absMC = dimMC
                    Else
                        Return True
                    End If


                    'verify <MC24
                    dimMC = CType(pr_data.GetParameter("ANALYSISPRECIPITATION24", False), Decimal)
                    ' This stage works like the previous one, using ANALYSISPRECIPITATION24. absMC
                    ' now holds the previous stage's threshold rather than the measured magnitude.
                    If absMC <= dimMC And startMCLMeas > dimMC Then
                        absMC = dimMC
                    Else
                        Return True
                    End If

                    'verify <MCINF
                    dimMC = CType(pr_data.GetParameter("ANALYSISPRECIPITATIONINF", False), Decimal)
                    ' This is the last stage. Passing it returns False, and failing it returns
                    ' True.
                    If absMC <= dimMC And startMCLMeas > dimMC Then
                        Return False
                    Else
                        Return True
                    End If


                Else
                    ' Integer division detects multiples of 5. For example, 10\5*5 equals 10, but
                    ' 7\5*5 equals 5, so ANALYSISSAMPLESRUN is set only on samples 5, 10, 15 and
                    ' so on while acquisition continues.
                    If (pr_msgRicevuti \ 5) * 5 = pr_msgRicevuti Then
                        ' calculate impedenza w slope ogni 5 misure
                        pr_data.SetParameter("ANALYSISSAMPLESRUN", True, False)
                    End If
                End If
            Else
                ' The first stored sample always clears MCLDURATIONEND, so a stale value left from
                ' earlier state does not carry over.
                pr_data.SetParameter("MCLDURATIONEND", False, False)
            End If
            ' True is also returned for the first sample and for every non-final sample.
            Return True
        End Function

#End Region

#Region "Parse functions"
        ''' <summary>
        ''' Decodes one reply for the requested parameter name. The expected layout is a 6-character
        ''' command tag at 0..5, a 4-hex-digit field at 6..9, a second field at 10..13, and "A" at
        ''' index 14. The decoded value is returned as Decimal, Short, Integer, Boolean or String
        ''' depending on the parameter. poutValid is True only when a value was decoded.
        ''' </summary>
        Protected Overridable Function prf_parseDATA(pMsg As String, pParameter As String, ByRef poutError As String, ByRef poutValid As Boolean) As Object
            poutValid = False
            poutError = ""
            ' A reply shorter than 15 characters returns the Boolean False rather than Nothing.
            ' poutValid stays False and poutError stays empty.
            If pMsg.Length < 15 Then
                Return False
            End If
            ' Without "A" at index 14 the result is Nothing, poutError is empty, and no field is
            ' read.
            If pMsg.Substring(14, 1) <> "A" Then
                Return Nothing
            End If

            Dim decValue As Decimal
            Dim intValue As Integer
            Dim flagMask As Integer
            Dim shortValue As Short

            Try
                ' poutError defaults to "INVALID" for when the parameter is known but the tag does
                ' not match. Each successful branch clears it.
                poutError = "INVALID"
                Select Case pParameter
                    Case "WORKINGTEMPERATURE"
                        If pMsg.Substring(0, 6) = "SETTMP" Then
                            ' Convert.ToInt16 with base 16 reads the four digits as a signed
                            ' 16-bit value. For example, "00FA" gives 250, then 25.0 after
                            ' dividing by 10, while "FFFF" gives -1, then -0.1.
                            intValue = Convert.ToInt16(pMsg.Substring(6, 4), 16)
                            decValue = CDec(intValue) / 10
                            poutValid = True
                            poutError = ""
                            Return decValue
                        End If
                    Case "STANDBYTEMPERATURE"
                        If pMsg.Substring(0, 6) = "SETTSB" Then
                            intValue = Convert.ToInt16(pMsg.Substring(6, 4), 16)
                            decValue = CDec(intValue) / 10
                            poutValid = True
                            poutError = ""
                            Return decValue
                        End If
                    Case "CORRECTIONFACTOR"
                        If pMsg.Substring(0, 6) = "SETFCO" Then
                            ' Convert.ToInt32 reads the same four digits unsigned, so "FFFF" gives
                            ' 65535 (6553.5 after scaling), unlike the Int16-based temperatures.
                            intValue = Convert.ToInt32(pMsg.Substring(6, 4), 16)
                            decValue = CDec(intValue) / 10
                            poutValid = True
                            poutError = ""
                            Return decValue
                        End If
                    Case "BATHSPEED"
                        If pMsg.Substring(0, 6) = "SETVLX" Then
                            ' Short-typed parameters are returned unscaled as signed 16-bit
                            ' values.
                            shortValue = Convert.ToInt16(pMsg.Substring(6, 4), 16)
                            poutValid = True
                            poutError = ""
                            Return shortValue
                        End If
                    Case "MCOMEMORIES"
                        If pMsg.Substring(0, 6) = "SETMMC" Then
                            shortValue = Convert.ToInt16(pMsg.Substring(6, 4), 16)
                            poutValid = True
                            poutError = ""
                            Return shortValue
                        End If
                    Case "MCOSAMPLETIME"
                        If pMsg.Substring(0, 6) = "SETTMC" Then
                            shortValue = Convert.ToInt16(pMsg.Substring(6, 4), 16)
                            poutValid = True
                            poutError = ""
                            Return shortValue
                        End If
                    Case "SAMPLECALBEFORE"
                        If pMsg.Substring(0, 6) = "CHKTAR" Then
                            ' The CHKTAR reply carries the before value in the first field (6..9)
                            ' and the after value in the second (10..13). A caller needs one call
                            ' per parameter on the same message.
                            intValue = Convert.ToInt16(pMsg.Substring(6, 4), 16)
                            decValue = CDec(intValue) / 10
                            poutValid = True
                            poutError = ""
                            Return decValue
                        End If
                    Case "SAMPLECALAFTER"
                        If pMsg.Substring(0, 6) = "CHKTAR" Then
                            intValue = Convert.ToInt16(pMsg.Substring(10, 4), 16)
                            decValue = CDec(intValue) / 10
                            poutValid = True
                            poutError = ""
                            Return decValue
                        End If
                    Case "SAMPLEPROBEBIAS"
                        If pMsg.Substring(0, 6) = "SETBSV" Then
                            shortValue = Convert.ToInt16(pMsg.Substring(6, 4), 16)
                            poutValid = True
                            poutError = ""
                            Return shortValue
                        End If
                    Case "SAMPLEPROBESLOPE"
                        If pMsg.Substring(0, 6) = "SETSLV" Then
                            shortValue = Convert.ToInt16(pMsg.Substring(6, 4), 16)
                            poutValid = True
                            poutError = ""
                            Return shortValue
                        End If
                    Case "SAMPLEPROBEOFFSET"
                        If pMsg.Substring(0, 6) = "SETOFV" Then
                            intValue = Convert.ToInt16(pMsg.Substring(6, 4), 16)
                            ' Offsets and calibration points use two decimals. For example, "FF38"
                            ' reads as -200 and becomes -2.00.
                            decValue = CDec(intValue) / 100
                            poutValid = True
                            poutError = ""
                            Return decValue
                        End If
                    Case "BATHPROBEBIAS"
                        If pMsg.Substring(0, 6) = "SETBSB" Then
                            shortValue = Convert.ToInt16(pMsg.Substring(6, 4), 16)
                            poutValid = True
                            poutError = ""
                            Return shortValue
                        End If
                    Case "BATHPROBESLOPE"
                        If pMsg.Substring(0, 6) = "SETSLB" Then
                            shortValue = Convert.ToInt16(pMsg.Substring(6, 4), 16)
                            poutValid = True
                            poutError = ""
                            Return shortValue
                        End If
                    Case "BATHPROBEOFFSET"
                        If pMsg.Substring(0, 6) = "SETOFB" Then
                            intValue = Convert.ToInt16(pMsg.Substring(6, 4), 16)
                            decValue = CDec(intValue) / 100
                            poutValid = True
                            poutError = ""
                            Return decValue
                        End If
                    Case "NTCOFFSET"
                        If pMsg.Substring(0, 6) = "SETOFA" Then
                            intValue = Convert.ToInt16(pMsg.Substring(6, 4), 16)
                            decValue = CDec(intValue) / 10
                            poutValid = True
                            poutError = ""
                            Return decValue
                        End If
                    Case "CELLCONSTANT"
                        If pMsg.Substring(0, 6) = "SETCKS" Then
                            ' The cell constant is read unsigned and scaled by 100. For example,
                            ' "0064" gives 1.00.
                            intValue = Convert.ToInt32(pMsg.Substring(6, 4), 16)
                            decValue = CDec(intValue) / 100
                            poutValid = True
                            poutError = ""
                            Return decValue
                        End If
                    Case "SATURATIONBOTTOMTEMPERATURE"
                        If pMsg.Substring(0, 6) = "SETSMD" Then
                            intValue = Convert.ToInt16(pMsg.Substring(6, 4), 16)
                            decValue = CDec(intValue) / 10
                            poutValid = True
                            poutError = ""
                            Return decValue
                        End If
                    Case "SATURATIONTOPTEMPERATURE"
                        If pMsg.Substring(0, 6) = "SETSMD" Then
                            ' The top temperature comes from the second field of the same SETSMD
                            ' reply that carries the bottom temperature.
                            intValue = Convert.ToInt16(pMsg.Substring(10, 4), 16)
                            decValue = CDec(intValue) / 10
                            poutValid = True
                            poutError = ""
                            Return decValue
                        End If
                    Case "SATDIFLIMIT"
                        If pMsg.Substring(0, 6) = "SETSCA" Then
                            intValue = Convert.ToInt16(pMsg.Substring(6, 4), 16)
                            decValue = CDec(intValue) / 10
                            poutValid = True
                            poutError = ""
                            Return decValue
                        End If
                    Case "SATURATION0FACTOR"
                        If pMsg.Substring(0, 6) = "SETPST" Then
                            shortValue = Convert.ToInt16(pMsg.Substring(6, 4), 16)
                            poutValid = True
                            poutError = ""
                            Return shortValue
                        End If
                    Case "SATURATION4FACTOR"
                        If pMsg.Substring(0, 6) = "SETPST" Then
                            shortValue = Convert.ToInt16(pMsg.Substring(10, 4), 16)
                            poutValid = True
                            poutError = ""
                            Return shortValue
                        End If
                    Case "SATURATIONAUTOEXIT"
                        If pMsg.Substring(0, 6) = "SETFLG" Then
                            ' Only bit 0 of the first SETFLG field is tested, and all other bits
                            ' are ignored.
                            intValue = Convert.ToInt32(pMsg.Substring(6, 4), 16)
                            flagMask = 1
                            poutValid = True
                            poutError = ""
                            If (intValue And flagMask) > 0 Then
                                Return True
                            Else
                                Return False
                            End If
                        End If
                    Case "FREEZERON"
                        If pMsg.Substring(0, 6) = "SETFLG" Then
                            ' FREEZERON tests bit 0 of the second SETFLG field. For example,
                            ' "0003" gives True and "0002" gives False.
                            intValue = Convert.ToInt32(pMsg.Substring(10, 4), 16)
                            flagMask = 1
                            poutValid = True
                            poutError = ""
                            If (intValue And flagMask) > 0 Then
                                Return True
                            Else
                                Return False
                            End If
                        End If
                    Case "SERIAL"
                        If pMsg.Substring(0, 6) = "SETMAT" Then
                            poutValid = True
                            poutError = ""
                            ' The serial number is returned as the raw four characters, not parsed
                            ' as hex.
                            Return pMsg.Substring(6, 4)
                        End If
                    Case "CREATINGMONTH"
                        If pMsg.Substring(0, 6) = "SETMAT" Then
                            ' The month and year are two hex digits each, at 10..11 and 12..13.
                            ' For example, "0C" gives 12. The range is not checked.
                            shortValue = Convert.ToInt16(pMsg.Substring(10, 2), 16)
                            poutValid = True
                            poutError = ""
                            Return shortValue
                        End If
                    Case "CREATINGYEAR"
                        If pMsg.Substring(0, 6) = "SETMAT" Then
                            shortValue = Convert.ToInt16(pMsg.Substring(12, 2), 16)
                            poutValid = True
                            poutError = ""
                            Return shortValue
                        End If
                    Case "CELLSERIAL"
                        If pMsg.Substring(0, 6) = "SETCEL" Then
                            poutValid = True
                            poutError = ""
                            ' SETCEL uses the same layout as SETMAT: four raw serial characters,
                            ' then a two-digit month and a two-digit year.
                            Return pMsg.Substring(6, 4)
                        End If
                    Case "CELLMONTH"
                        If pMsg.Substring(0, 6) = "SETCEL" Then
                            shortValue = Convert.ToInt16(pMsg.Substring(10, 2), 16)
                            poutValid = True
                            poutError = ""
                            Return shortValue
                        End If
                    Case "CELLYEAR"
                        If pMsg.Substring(0, 6) = "SETCEL" Then
                            shortValue = Convert.ToInt16(pMsg.Substring(12, 2), 16)
                            poutValid = True
                            poutError = ""
                            Return shortValue
                        End If
                    Case "PROBESATANALYSISNUMBER"
                        If pMsg.Substring(0, 6) = "SETCST" Then
                            ' The analysis counters are returned as unsigned Integer values from 0
                            ' to 65535. The probe counters are in the first field and the device
                            ' counters in the second field of the same reply.
                            intValue = Convert.ToInt32(pMsg.Substring(6, 4), 16)
                            poutValid = True
                            poutError = ""
                            Return intValue
                        End If
                    Case "PROBEMCOANALYSISNUMBER"
                        If pMsg.Substring(0, 6) = "SETCMC" Then
                            intValue = Convert.ToInt32(pMsg.Substring(6, 4), 16)
                            poutValid = True
                            poutError = ""
                            Return intValue
                        End If
                    Case "PROBEMCLANALYSISNUMBER"
                        If pMsg.Substring(0, 6) = "SETCML" Then
                            intValue = Convert.ToInt32(pMsg.Substring(6, 4), 16)
                            poutValid = True
                            poutError = ""
                            Return intValue
                        End If
                    Case "DEVICESATANALYSISNUMBER"
                        If pMsg.Substring(0, 6) = "SETCST" Then
                            intValue = Convert.ToInt32(pMsg.Substring(10, 4), 16)
                            poutValid = True
                            poutError = ""
                            Return intValue
                        End If
                    Case "DEVICEMCOANALYSISNUMBER"
                        If pMsg.Substring(0, 6) = "SETCMC" Then
                            intValue = Convert.ToInt32(pMsg.Substring(10, 4), 16)
                            poutValid = True
                            poutError = ""
                            Return intValue
                        End If
                    Case "DEVICEMCLANALYSISNUMBER"
                        If pMsg.Substring(0, 6) = "SETCML" Then
                            intValue = Convert.ToInt32(pMsg.Substring(10, 4), 16)
                            poutValid = True
                            poutError = ""
                            Return intValue
                        End If
                    Case "SAMPLEPROBEFIRSTCALPOINT"
                        If pMsg.Substring(0, 6) = "CALI1V" Then
                            ' The calibration points are signed values with two decimals, each
                            ' sent under its own CALI tag.
                            intValue = Convert.ToInt16(pMsg.Substring(6, 4), 16)
                            decValue = CDec(intValue) / 100
                            poutValid = True
                            poutError = ""
                            Return decValue
                        End If
                    Case "SAMPLEPROBESECONDCALPOINT"
                        If pMsg.Substring(0, 6) = "CALI2V" Then
                            intValue = Convert.ToInt16(pMsg.Substring(6, 4), 16)
                            decValue = CDec(intValue) / 100
                            poutValid = True
                            poutError = ""
                            Return decValue
                        End If
                    Case "BATHPROBEFIRSTCALPOINT"
                        If pMsg.Substring(0, 6) = "CALI1B" Then
                            intValue = Convert.ToInt16(pMsg.Substring(6, 4), 16)
                            decValue = CDec(intValue) / 100
                            poutValid = True
                            poutError = ""
                            Return decValue
                        End If
                    Case "BATHPROBESECONDCALPOINT"
                        If pMsg.Substring(0, 6) = "CALI2B" Then
                            intValue = Convert.ToInt16(pMsg.Substring(6, 4), 16)
                            decValue = CDec(intValue) / 100
                            poutValid = True
                            poutError = ""
                            Return decValue
                        End If
                    Case Else
                        ' A parameter name with no branch reports "SYNC ERROR" and returns
                        ' Nothing.
                        poutError = "SYNC ERROR"
                End Select
            Catch ex As Exception
                ' A conversion failure, such as a non-hex digit in the field, is reported with the
                ' exception message, and poutValid stays False.
                poutError = "prf_parseDATA::: Catched Error :::" & ex.Message
            End Try
            ' Reached whenever no branch returned, including a known parameter with a mismatched
            ' tag, which leaves "INVALID" in poutError.
            Return Nothing
        End Function
#End Region
    End Class
End Namespace
