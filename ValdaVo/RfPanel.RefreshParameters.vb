' Rebuilds the device settings panel from the connected device's current parameter values,
' choosing per device model which rows and check boxes are shown. The model string passed in
' drives most branches, while a few checks read DEVICEMODEL and ISERIESVER from the device itself.
' Rows go into three keyed groups (editable, read-only and configuration) through matching set and
' remove helpers that share the same string key. Because every row a model does not use is removed
' by key, a refresh after switching devices drops rows left by the previous model instead of
' keeping them. Check boxes are filled from numeric flags read from the same device object.
Imports Telerik.WinControls


Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

#Region " helper functions "

    ''' <summary>
    ''' Reads every value through pr_daqDevice.GetParameter, so the device object must already hold
    ''' current values; the pDeviceModel argument, not the device's DEVICEMODEL parameter, chooses
    ''' most rows.
    ''' </summary>
    Private Sub prs_refreshParameters(ByVal pDeviceModel As String)

        Try

            ' Returns without touching anything when called off the thread that owns the controls;
            ' callers on other threads must marshal the call themselves, or the panel silently
            ' stays stale.
            If rcbAcceptFC.InvokeRequired Then Return

            ' pr_setting stays True from here until either the last line of the Try or the Catch
            ' clears it, marking the span in which this method writes rows and check boxes.
            pr_setting = True

            prs_setParameter("TITLE-SERVICEPAR", My.Resources.PAR_SERVICE, "")
            ' DRY models get a working temperature but no standby row, "Alfa 2012 WIS" gets
            ' neither, and every other model gets both; "#0.0" keeps one decimal and a leading
            ' digit, so 0.5 shows as "0.5 °C".
            If pDeviceModel = "DRY" OrElse pDeviceModel = "iDRY" Then
                prs_setParameter("WORKINGTEMPERATURE", My.Resources.PI_WorkingTemp, Format(pr_daqDevice.GetParameter("WORKINGTEMPERATURE"), "#0.0") + " °C")
                prs_removeParameter("STANDBYTEMPERATURE")
            ElseIf pDeviceModel <> "Alfa 2012 WIS" Then
                prs_setParameter("WORKINGTEMPERATURE", My.Resources.PI_WorkingTemp, Format(pr_daqDevice.GetParameter("WORKINGTEMPERATURE"), "#0.0") + " °C")
                prs_setParameter("STANDBYTEMPERATURE", My.Resources.PI_StandByTemp, Format(pr_daqDevice.GetParameter("STANDBYTEMPERATURE"), "#0.0") + " °C")
            Else
                prs_removeParameter("WORKINGTEMPERATURE")
                prs_removeParameter("STANDBYTEMPERATURE")
            End If
            ' VERSION and REVISION are joined as two-digit strings before comparing, so version 4
            ' revision 3 becomes "0403", which is 403 and fails the 430 test, while revision 30
            ' gives "0430", which is 430 and passes.
            Dim lVer, lRev As Short
            lVer = pr_daqDevice.GetParameter("VERSION")
            lRev = pr_daqDevice.GetParameter("REVISION")
            ' Three model groups decide bath speed: DRY and WIS models never show it, iLIFE and
            ' iBATH need both the ISERIESVER check and the joined-version test, and all remaining
            ' models need only the joined-version test.
            If pDeviceModel = "iDRY" OrElse pDeviceModel = "Alfa 2012 WIS" OrElse pDeviceModel = "DRY" Then
                prs_removeParameter("BATHSPEED")
            ElseIf pDeviceModel = "iLIFE" OrElse pDeviceModel = "iBATH" Then
                ' ISERIESVER is compared part by part as a version, so "1.10.0" sorts above
                ' "1.5.3". Bath speed also needs the joined
                ' version to be at least 430 or exactly 0.
                If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_daqDevice.GetParameter("ISERIESVER"), "1.5.3") AndAlso (CInt(Format(lVer, "00") & Format(lRev, "00")) >= 430 OrElse CInt(Format(lVer, "00") & Format(lRev, "00")) = 0) Then
                    prs_setParameter("BATHSPEED", My.Resources.PI_BathSpeed, Format(pr_daqDevice.GetParameter("BATHSPEED"), "#0") + " %*10")
                Else
                    prs_removeParameter("BATHSPEED")
                End If
            Else
                ' Same joined-version rule as the i-series branch without the ISERIESVER check; a
                ' device reporting VERSION 0 and REVISION 0 joins to "0000", equal to 0, and so
                ' still shows bath speed.
                If CInt(Format(lVer, "00") & Format(lRev, "00")) >= 430 OrElse CInt(Format(lVer, "00") & Format(lRev, "00")) = 0 Then
                    prs_setParameter("BATHSPEED", My.Resources.PI_BathSpeed, Format(pr_daqDevice.GetParameter("BATHSPEED"), "#0") + " %*10")
                Else
                    prs_removeParameter("BATHSPEED")
                End If
            End If
            ' Bath and iBATH drop the beep count; other models show it as a whole number via "#0".
            If pDeviceModel = "Bath" OrElse pDeviceModel = "iBATH" Then
                prs_removeParameter("BEEPCOUNT")
            Else
                prs_setParameter("BEEPCOUNT", My.Resources.PI_BeepCount, Format(pr_daqDevice.GetParameter("BEEPCOUNT"), "#0"))
            End If

            ' The password row is always added with an empty value, so the current password is
            ' never put into the list.
            prs_setParameter("PASSWORD", My.Resources.PI_NewPass, "")

            ' Bath and iBATH lose the whole factor, logging, saturation and probe sections,
            ' including their title rows; the MCO rows are removed from the read-only group
            ' because that is the group they are added to further down.
            If pDeviceModel = "Bath" OrElse pDeviceModel = "iBATH" Then
                prs_removeParameter("TITLE-FACTORPAR")
                prs_removeParameter("CORRECTIONFACTOR")
                prs_removeParameter("CORRECTIONFACTORMIN")
                prs_removeParameter("CORRECTIONFACTORMAX")

                prs_removeReadOnlyParameter("TITLE-MCOPAR")
                prs_removeReadOnlyParameter("MCOMEMORIES")
                prs_removeReadOnlyParameter("MCOSAMPLETIME")

                prs_removeParameter("TITLE-MCLPAR")
                prs_removeParameter("MCLSTABILITYTIME")
                prs_removeParameter("MCLSTABILITYRANGE")
                prs_removeParameter("MCLDURATION")
                prs_removeParameter("MCLSAMPLETIME")

                prs_removeParameter("TITLE-SATPAR")
                prs_removeParameter("SATDIFLIMIT")
                prs_removeParameter("SATURATION0FACTOR")

                prs_removeParameter("TITLE-PROBEPAR")
                prs_removeParameter("CELLSERIAL")
                prs_removeParameter("CELLCONSTANT")
                prs_removeParameter("PROBECALIBRATIONDURATION")
            Else
                ' Correction factor and its limits are shown in %/°C with one decimal; the same
                ' MIN and MAX values later decide whether the accept check box starts checked.
                prs_setParameter("TITLE-FACTORPAR", My.Resources.PAR_FACTOR, "")
                prs_setParameter("CORRECTIONFACTOR", My.Resources.PI_CorrectionFactor, Format(pr_daqDevice.GetParameter("CORRECTIONFACTOR"), "#0.0") + " %/°C")
                prs_setParameter("CORRECTIONFACTORMIN", My.Resources.PI_CorrectionFactorMIN, Format(pr_daqDevice.GetParameter("CORRECTIONFACTORMIN"), "#0.0") + " %/°C")
                prs_setParameter("CORRECTIONFACTORMAX", My.Resources.PI_CorrectionFactorMAX, Format(pr_daqDevice.GetParameter("CORRECTIONFACTORMAX"), "#0.0") + " %/°C")

                'loggingParams
                prs_setParameter("TITLE-MCLPAR", My.Resources.PAR_MCL, "")
                ' Logging values go through CStr rather than Format, so they appear exactly as the
                ' device object returns them, with only the unit appended.
                prs_setParameter("MCLSTABILITYTIME", My.Resources.PI_LongMinicontactStability, CStr(pr_daqDevice.GetParameter("MCLSTABILITYTIME")) + " Sec")
                prs_setParameter("MCLSTABILITYRANGE", My.Resources.PI_LongMinicontactConductivity, CStr(pr_daqDevice.GetParameter("MCLSTABILITYRANGE")) + " µS")
                prs_setParameter("MCLDURATION", My.Resources.PI_LongMinicontactMax, CStr(pr_daqDevice.GetParameter("MCLDURATION")) + " Sec")
                prs_setParameter("MCLSAMPLETIME", My.Resources.PI_MinicontactSample, CStr(pr_daqDevice.GetParameter("MCLSAMPLETIME")) + " Sec")

                'saturationParams
                prs_setParameter("TITLE-SATPAR", My.Resources.PAR_SAT, "")
                prs_setParameter("SATDIFLIMIT", My.Resources.PI_ConductivityEvalSAT, Format(pr_daqDevice.GetParameter("SATDIFLIMIT"), "#0.0") + " µS")
                prs_setParameter("SATURATION0FACTOR", My.Resources.PI_PwrSaturation, CStr(pr_daqDevice.GetParameter("SATURATION0FACTOR")) + " %")

                'PROBEDATA
                prs_setParameter("TITLE-PROBEPAR", My.Resources.PAR_PROBES, "")
                ' A non-empty CELLSERIAL is read as hexadecimal and shown in decimal, so "1A" is
                ' displayed as 26; an empty one keeps the row but switches to the inserted-cell
                ' label with no value.
                If pr_daqDevice.GetParameter("CELLSERIAL") > "" Then
                    prs_setParameter("CELLSERIAL", My.Resources.PI_CellSerialSub, CStr(Convert.ToInt32(CStr(pr_daqDevice.GetParameter("CELLSERIAL")), 16)))
                Else
                    prs_setParameter("CELLSERIAL", My.Resources.PI_CellSerialIns, "")
                End If
                ' Cell constant uses two decimals, unlike the one-decimal temperature and factor
                ' rows.
                prs_setParameter("CELLCONSTANT", My.Resources.PI_CellConst, Format(pr_daqDevice.GetParameter("CELLCONSTANT"), "#0.00"))
                prs_setParameter("PROBECALIBRATIONDURATION", My.Resources.PI_CalibrationValidDay, CStr(pr_daqDevice.GetParameter("PROBECALIBRATIONDURATION")) + " Days")
            End If

            'temp offsets
            prs_setParameter("TITLE-PT100PAR", My.Resources.PAR_PT100, "")
            ' The sample probe offset row exists only for models with a sample probe, matching the
            ' removal of sample probe configuration rows for Bath and iBATH below.
            If pDeviceModel = "Bath" OrElse pDeviceModel = "iBATH" Then
                prs_removeParameter("SAMPLEPROBEOFFSET")
            Else
                prs_setParameter("SAMPLEPROBEOFFSET", My.Resources.PI_OffsetSampleTemp, Format(pr_daqDevice.GetParameter("SAMPLEPROBEOFFSET"), "#0.0") + " °C")
            End If
            ' For non-WIS models the bath offset row always appears, with a DRY-specific label for
            ' DRY and iDRY; the NTC offset row additionally skips Bath and iBATH.
            If pDeviceModel <> "Alfa 2012 WIS" Then
                If pDeviceModel = "DRY" OrElse pDeviceModel = "iDRY" Then
                    prs_setParameter("BATHPROBEOFFSET", My.Resources.DRY_PI_OffsetBathTemp, Format(pr_daqDevice.GetParameter("BATHPROBEOFFSET"), "#0.0") + " °C")
                Else
                    prs_setParameter("BATHPROBEOFFSET", My.Resources.PI_OffsetBathTemp, Format(pr_daqDevice.GetParameter("BATHPROBEOFFSET"), "#0.0") + " °C")
                End If
                If pDeviceModel = "Bath" OrElse pDeviceModel = "iBATH" Then
                    prs_removeParameter("NTCOFFSET")
                Else
                    prs_setParameter("NTCOFFSET", My.Resources.PI_NCToffset, Format(pr_daqDevice.GetParameter("NTCOFFSET"), "#0.0") + " °C")
                End If
            Else
                prs_removeParameter("BATHPROBEOFFSET")
                prs_removeParameter("NTCOFFSET")
            End If
            'room temperature
            If pDeviceModel <> "Alfa 2012 WIS" Then
                ' Room temperature is read-only and appears for every model except "Alfa 2012
                ' WIS".
                prs_setReadOnlyParameter("TITLE-ROOMDATA", My.Resources.PAR_ROOMDATA, "")
                prs_setReadOnlyParameter("ROOMTEMPERATURE", My.Resources.PI_RoomTemp, Format(pr_daqDevice.GetParameter("ROOMTEMPERATURE"), "#0.0") + " °C")
            Else
                prs_removeReadOnlyParameter("TITLE-ROOMDATA")
                prs_removeReadOnlyParameter("ROOMTEMPERATURE")
            End If
            ' Bath and iBATH drop every probe and logging counter row along with their titles; for
            ' the other models the title row for probe data is always set even when the cell
            ' values below end up blank.
            If pDeviceModel = "Bath" OrElse pDeviceModel = "iBATH" Then
                prs_removeReadOnlyParameter("TITLE-PROBEDATA")
                prs_removeReadOnlyParameter("CELLLIFEPERC")
                prs_removeReadOnlyParameter("CELLSTARTDATETIME")
                prs_removeReadOnlyParameter("TITLE-LOGDATA")
                prs_removeReadOnlyParameter("PROBESATANALYSISNUMBER")
                prs_removeReadOnlyParameter("PROBEMCOANALYSISNUMBER")
                prs_removeReadOnlyParameter("PROBEMCLANALYSISNUMBER")
                prs_removeReadOnlyParameter("DEVICESATANALYSISNUMBER")
                prs_removeReadOnlyParameter("DEVICEMCOANALYSISNUMBER")
                prs_removeReadOnlyParameter("DEVICEMCLANALYSISNUMBER")
            Else
                prs_setReadOnlyParameter("TITLE-PROBEDATA", My.Resources.PAR_PROBEDATA, "")
                'PROBEDATA
                If IsNumeric(pr_daqDevice.GetParameter("CELLLIFEPERC")) AndAlso IsDate(pr_daqDevice.GetParameter("CELLSTARTDATETIME")) Then
                    'Cella con percentuale di vita
                    If (pr_daqDevice.GetParameter("DEVICEMODEL") = "iLIFE" OrElse pr_daqDevice.GetParameter("DEVICEMODEL") = "iDRY") AndAlso TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_daqDevice.GetParameter("ISERIESVER"), "4.3.5") Then
                        prs_setReadOnlyParameter("CELLLIFEPERC", My.Resources.PI_CellLife, Format(pr_daqDevice.GetParameter("ISERIESLIFE"), "#0") + " %")
                    Else
                        ' Older firmware or other models report consumed life, so it is inverted:
                        ' a CELLLIFEPERC of 30 is shown as "70 %"; iLIFE or iDRY at ISERIESVER
                        ' 4.3.5 or later show ISERIESLIFE as is.
                        prs_setReadOnlyParameter("CELLLIFEPERC", My.Resources.PI_CellLife, Format(100 - pr_daqDevice.GetParameter("CELLLIFEPERC"), "#0") + " %")
                    End If
                    ' The insertion date is formatted day first, so the row reads the same
                    ' regardless of the machine's regional date order.
                    prs_setReadOnlyParameter("CELLSTARTDATETIME", My.Resources.PI_CellInsertDate, Format(pr_daqDevice.GetParameter("CELLSTARTDATETIME"), "dd/MM/yyyy"))
                Else
                    'Cella senza percentle di vita
                    prs_setReadOnlyParameter("CELLLIFEPERC", My.Resources.PI_CellLife, "")
                    prs_setReadOnlyParameter("CELLSTARTDATETIME", My.Resources.PI_CellInsertDate, "")
                End If

                'LOGDATA
                prs_setReadOnlyParameter("TITLE-LOGDATA", My.Resources.PAR_LOGDATA, "")
                ' Inside this branch only the saturation counters depend on the WIS model; the MCO
                ' and MCL counters are always shown here.
                If pDeviceModel <> "Alfa 2012 WIS" Then
                    prs_setReadOnlyParameter("PROBESATANALYSISNUMBER", My.Resources.PI_ProbeSatAnaly, CStr(pr_daqDevice.GetParameter("PROBESATANALYSISNUMBER")))
                Else
                    prs_removeReadOnlyParameter("PROBESATANALYSISNUMBER")
                End If
                prs_setReadOnlyParameter("PROBEMCOANALYSISNUMBER", My.Resources.PI_ProbeMiniAnaly, CStr(pr_daqDevice.GetParameter("PROBEMCOANALYSISNUMBER")))
                prs_setReadOnlyParameter("PROBEMCLANALYSISNUMBER", My.Resources.PI_ProbeLogMiniAnal, CStr(pr_daqDevice.GetParameter("PROBEMCLANALYSISNUMBER")))
                If pDeviceModel <> "Alfa 2012 WIS" Then
                    prs_setReadOnlyParameter("DEVICESATANALYSISNUMBER", My.Resources.PI_DeviceSatAnaly, CStr(pr_daqDevice.GetParameter("DEVICESATANALYSISNUMBER")))
                Else
                    prs_removeReadOnlyParameter("DEVICESATANALYSISNUMBER")
                End If
                prs_setReadOnlyParameter("DEVICEMCOANALYSISNUMBER", My.Resources.PI_DeviceMinicontactAnalysis, CStr(pr_daqDevice.GetParameter("DEVICEMCOANALYSISNUMBER")))
                prs_setReadOnlyParameter("DEVICEMCLANALYSISNUMBER", My.Resources.PI_DeviceLongMiniAnalysis, CStr(pr_daqDevice.GetParameter("DEVICEMCLANALYSISNUMBER")))

                'Minicontact parameters
                prs_setReadOnlyParameter("TITLE-MCOPAR", My.Resources.PAR_MCO, "")
                prs_setReadOnlyParameter("MCOMEMORIES", My.Resources.PI_MinicontactMem, CStr(pr_daqDevice.GetParameter("MCOMEMORIES")))
                prs_setReadOnlyParameter("MCOSAMPLETIME", My.Resources.PI_MinicontactSample, CStr(pr_daqDevice.GetParameter("MCOSAMPLETIME")) + " Sec")
            End If

            'ConfigParam
            '################################
            If pr_daqDevice.GetParameter("SERIAL") > "" Then
                ' The serial number uses the same hexadecimal-to-decimal conversion as the cell
                ' serial, and an empty serial leaves the row with no value rather than removing
                ' it.
                prs_setConfParameter("SERIAL", My.Resources.PI_Serial, CStr(Convert.ToInt32(CStr(pr_daqDevice.GetParameter("SERIAL")), 16)))
            Else
                prs_setConfParameter("SERIAL", My.Resources.PI_Serial, "")
            End If
            ' Month is zero-padded to two digits and the year is stored as an offset from 2000, so
            ' month 3 and year 15 display as "03" and "2015".
            prs_setConfParameter("CREATINGMONTH", My.Resources.PI_MonthBuilt, Format(pr_daqDevice.GetParameter("CREATINGMONTH"), "00"))
            prs_setConfParameter("CREATINGYEAR", My.Resources.PI_YearBuilt, Format(pr_daqDevice.GetParameter("CREATINGYEAR") + 2000, "0000"))

            ' Bias, slope and offset for the sample probe are configuration rows; offset is
            ' formatted with "##0.0", so 12.5 shows as "12.5" and 0 as "0.0".
            If pDeviceModel = "Bath" OrElse pDeviceModel = "iBATH" Then
                prs_removeConfParameter("SAMPLEPROBEOFFSET")
                prs_removeConfParameter("SAMPLEPROBEBIAS")
                prs_removeConfParameter("SAMPLEPROBESLOPE")
            Else
                prs_setConfParameter("SAMPLEPROBEBIAS", My.Resources.PI_SampleProbeBias, CStr(pr_daqDevice.GetParameter("SAMPLEPROBEBIAS")))
                prs_setConfParameter("SAMPLEPROBESLOPE", My.Resources.PI_SampleProbeSlope, CStr(pr_daqDevice.GetParameter("SAMPLEPROBESLOPE")))
                prs_setConfParameter("SAMPLEPROBEOFFSET", My.Resources.PI_SampleProbeOffset, Format(pr_daqDevice.GetParameter("SAMPLEPROBEOFFSET"), "##0.0"))
            End If
            If pDeviceModel = "DRY" OrElse pDeviceModel = "iDRY" Then
                prs_setConfParameter("BATHPROBEBIAS", My.Resources.DRY_PI_BathProbeBias, CStr(pr_daqDevice.GetParameter("BATHPROBEBIAS")))
                prs_setConfParameter("BATHPROBESLOPE", My.Resources.DRY_PI_BathProbeSlope, CStr(pr_daqDevice.GetParameter("BATHPROBESLOPE")))
                prs_setConfParameter("BATHPROBEOFFSET", My.Resources.DRY_PI_BathProbeOffset, Format(pr_daqDevice.GetParameter("BATHPROBEOFFSET"), "##0.0"))
            ElseIf pDeviceModel <> "Alfa 2012 WIS" Then
                prs_setConfParameter("BATHPROBEBIAS", My.Resources.PI_BathProbeBias, CStr(pr_daqDevice.GetParameter("BATHPROBEBIAS")))
                prs_setConfParameter("BATHPROBESLOPE", My.Resources.PI_BathProbeSlope, CStr(pr_daqDevice.GetParameter("BATHPROBESLOPE")))
                prs_setConfParameter("BATHPROBEOFFSET", My.Resources.PI_BathProbeOffset, Format(pr_daqDevice.GetParameter("BATHPROBEOFFSET"), "##0.0"))
            Else
                prs_removeConfParameter("BATHPROBEBIAS")
                prs_removeConfParameter("BATHPROBESLOPE")
                prs_removeConfParameter("BATHPROBEOFFSET")
            End If

            ' Calibration points for the sample probe follow the same model rule as the bias rows,
            ' while the bath calibration points below follow the DRY, WIS and other three-way
            ' split used for bath probe bias.
            If pDeviceModel = "Bath" OrElse pDeviceModel = "iBATH" Then
                prs_removeConfParameter("SAMPLEPROBEFIRSTCALPOINT")
                prs_removeConfParameter("SAMPLEPROBESECONDCALPOINT")
            Else
                prs_setConfParameter("SAMPLEPROBEFIRSTCALPOINT", My.Resources.PI_FirstSamplePP, CStr(pr_daqDevice.GetParameter("SAMPLEPROBEFIRSTCALPOINT")))
                prs_setConfParameter("SAMPLEPROBESECONDCALPOINT", My.Resources.PI_SecondSamplePP, CStr(pr_daqDevice.GetParameter("SAMPLEPROBESECONDCALPOINT")))
            End If

            If pDeviceModel = "DRY" OrElse pDeviceModel = "iDRY" Then
                prs_setConfParameter("BATHPROBEFIRSTCALPOINT", My.Resources.DRY_PI_FirstBathPP, CStr(pr_daqDevice.GetParameter("BATHPROBEFIRSTCALPOINT")))
                prs_setConfParameter("BATHPROBESECONDCALPOINT", My.Resources.DRY_PI_SecondBathPP, CStr(pr_daqDevice.GetParameter("BATHPROBESECONDCALPOINT")))
            ElseIf pDeviceModel <> "Alfa 2012 WIS" Then
                prs_setConfParameter("BATHPROBEFIRSTCALPOINT", My.Resources.PI_FirstBathPP, CStr(pr_daqDevice.GetParameter("BATHPROBEFIRSTCALPOINT")))
                prs_setConfParameter("BATHPROBESECONDCALPOINT", My.Resources.PI_SecondBathPP, CStr(pr_daqDevice.GetParameter("BATHPROBESECONDCALPOINT")))
            Else
                prs_removeConfParameter("BATHPROBEFIRSTCALPOINT")
                prs_removeConfParameter("BATHPROBESECONDCALPOINT")
            End If

            ' Bath and iBATH hide every option check box except the freezer one, and also hide the
            ' read-only parameter list view.
            If pDeviceModel = "Bath" OrElse pDeviceModel = "iBATH" Then
                rcbAcceptFC.Visible = False
                cbSatMode.Visible = False
                ' FREEZERON is converted to Decimal first, so Convert.ToBoolean treats any
                ' non-zero value as checked and zero as unchecked.
                Dim singleByte As Decimal = CDec(pr_daqDevice.GetParameter("FREEZERON"))
                rcbFreezerON.IsChecked = Convert.ToBoolean(singleByte)
                rcbAutomaticOutON.Visible = False
                rcbMCLFC.Visible = False
                rcbMCLAutoScale.Visible = False
                rcbExportON.Visible = False
                rcbCSVON.Visible = False
                rcbBekerClosed.Visible = False
                lvReadOnlyPars.Visible = False
                rcbDispenser.Visible = False
                rcbISTCDissolution.Visible = False
                rcbStabilabSimulation.Visible = False
            Else
                ' When ISTC is enabled the dissolution box is always shown; the Stabilab box is
                ' shown for any other model, but for iLIFE and iDRY only from ISERIESVER 4.7.7,
                ' judged by the device's own DEVICEMODEL rather than pDeviceModel.
                If pr_istcenabled Then
                    rcbISTCDissolution.Visible = True
                    If pr_daqDevice.GetParameter("DEVICEMODEL") = "iLIFE" OrElse pr_daqDevice.GetParameter("DEVICEMODEL") = "iDRY" Then
                        If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_daqDevice.GetParameter("ISERIESVER"), "4.7.7") Then
                            rcbStabilabSimulation.Visible = True
                        Else
                            rcbStabilabSimulation.Visible = False
                        End If
                    Else
                        rcbStabilabSimulation.Visible = True
                    End If
                Else
                    rcbISTCDissolution.Visible = False
                    rcbStabilabSimulation.Visible = False
                End If

                ' pr_acceptStateMod is True only around the assignment of rcbAcceptFC, marking
                ' that change as made by this method.
                pr_acceptStateMod = True
                ' The box is checked only when MAX is strictly greater than MIN, so a MAX of 2.5
                ' with a MIN of 2.0 checks it, while equal limits leave it unchecked.
                If pr_daqDevice.GetParameter("CORRECTIONFACTORMAX") > pr_daqDevice.GetParameter("CORRECTIONFACTORMIN") Then
                    rcbAcceptFC.IsChecked = True
                Else
                    rcbAcceptFC.IsChecked = False
                End If
                pr_acceptStateMod = False
                Dim singleByte As Decimal
                ' The two saturation temperatures go to prs_setSatMode; afterwards the same two
                ' variables are reused to carry unrelated on/off flags, each converted with the
                ' non-zero-is-true rule.
                Dim bottomByte As Decimal = pr_daqDevice.GetParameter("SATURATIONBOTTOMTEMPERATURE")
                Dim topByte As Decimal = pr_daqDevice.GetParameter("SATURATIONTOPTEMPERATURE")
                prs_setSatMode(bottomByte, topByte)

                bottomByte = CDec(pr_daqDevice.GetParameter("SATURATIONAUTOEXIT"))
                singleByte = CDec(pr_daqDevice.GetParameter("FREEZERON"))
                rcbAutomaticOutON.IsChecked = Convert.ToBoolean(bottomByte)
                rcbFreezerON.IsChecked = Convert.ToBoolean(singleByte)

                If pr_istcenabled Then
                    rcbBekerClosed.Visible = True
                Else
                    rcbBekerClosed.Visible = False
                End If
                ' BEKERCLOSED is assigned straight to IsChecked without the Decimal conversion
                ' used for the other flags, and is set whether or not the box is visible.
                rcbBekerClosed.IsChecked = pr_daqDevice.GetParameter("BEKERCLOSED")
                bottomByte = CDec(pr_daqDevice.GetParameter("MCLWITHFC"))
                topByte = CDec(pr_daqDevice.GetParameter("MCLWITHAUTOSCALE"))
                rcbMCLFC.IsChecked = Convert.ToBoolean(bottomByte)
                rcbMCLAutoScale.IsChecked = Convert.ToBoolean(topByte)

                'Export
                bottomByte = CDec(pr_daqDevice.GetParameter("EXPORTENABLED"))
                rcbExportON.IsChecked = Convert.ToBoolean(bottomByte)
                bottomByte = CDec(pr_daqDevice.GetParameter("CSVENABLED"))
                rcbCSVON.IsChecked = Convert.ToBoolean(bottomByte)

                ' SIMSTABILAB and ISTCUPENABLED are tested directly as conditions and set Checked,
                ' not IsChecked, on their boxes.
                If pr_daqDevice.GetParameter("SIMSTABILAB") Then
                    rcbStabilabSimulation.Checked = True
                Else
                    rcbStabilabSimulation.Checked = False
                End If
                If pr_daqDevice.GetParameter("ISTCUPENABLED") Then
                    rcbISTCDissolution.Checked = True
                Else
                    rcbISTCDissolution.Checked = False
                End If
            End If

            ' Test mode and ISTC timing rows appear only when VerifyPassword(True, True) returns
            ' True; otherwise all four are removed, so rows shown under an earlier successful
            ' check disappear on the next refresh.
            If VerifyPassword(True, True) Then
                prs_setConfParameter("TESTMODE", "Test Mode", CStr(pr_daqDevice.GetParameter("TESTMODE")))

                If pDeviceModel = "Bath" OrElse pDeviceModel = "iBATH" Then
                    prs_removeConfParameter("ISTCWAITINGTIME")
                    prs_removeConfParameter("ISTCUPTEMP")
                    prs_removeConfParameter("ISTCDOWNTEMP")
                Else
                    prs_setConfParameter("ISTCWAITINGTIME", "ISTC KHT Dissolution time (Min)", Format(pr_daqDevice.GetParameter("ISTCWAITINGTIME"), "##0"))
                    prs_setConfParameter("ISTCUPTEMP", "ISTC KHT Dissolution temperature (°C)", Format(pr_daqDevice.GetParameter("ISTCUPTEMP"), "##0.0"))
                    prs_setConfParameter("ISTCDOWNTEMP", "ISTC Analysis temperature (°C)", Format(pr_daqDevice.GetParameter("ISTCDOWNTEMP"), "##0.0"))
                End If
            Else
                prs_removeConfParameter("TESTMODE")
                prs_removeConfParameter("ISTCWAITINGTIME")
                prs_removeConfParameter("ISTCUPTEMP")
                prs_removeConfParameter("ISTCDOWNTEMP")
            End If

            ' AC rows added by an earlier refresh are removed when ACINFO is false.
            If pr_daqDevice.GetParameter("ACINFO") Then
                ' The voltage row carries its meaning in the label and has an empty value: AC230
                ' true shows "AC 230 V", false shows "AC 115 V".
                prs_setReadOnlyParameter("TITLE-ACINFO", "AC Info", "")

                If pr_daqDevice.GetParameter("AC230") Then
                    prs_setReadOnlyParameter("AC230", "AC 230 V", "")
                Else
                    prs_setReadOnlyParameter("AC230", "AC 115 V", "")
                End If
            Else
                prs_removeReadOnlyParameter("TITLE-ACINFO")
                prs_removeReadOnlyParameter("AC230")
            End If

            ' Reached only when no step throws. After an exception the Catch logs the error and
            ' clears pr_setting, leaving the panel partly refreshed.
            pr_setting = False

        Catch ex As Exception
            ' Any exception from a GetParameter call or a conversion, such as a non-hexadecimal
            ' serial, ends the refresh here and is written to the log with the RefreshParameters
            ' prefix instead of reaching the caller.
            TeltaVan.Devices.Data.daDAQDBSFunctions.WriteLog("EXCEPTION", "rfPanel", "RefreshParameters: " & ex.Message)
            pr_setting = False
        End Try

    End Sub

#End Region

End Class
