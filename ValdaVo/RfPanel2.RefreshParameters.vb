' Fills RfPanel2's three parameter lists and its option checkboxes from the values held by
' pr_daqDevice, shaped by the device model passed in. Each known key is either written, with a
' label from My.Resources and a value formatted with its unit, or removed, through matching
' set/remove pairs for the editable, read-only and configuration lists. The model string chooses
' which groups exist. The firmware version and revision and the ISERIESVER string further gate
' BATHSPEED, the source of the cell life value and Stabilab simulation. pr_setting is raised for
' the whole pass. The work stops silently when called off the UI thread or when any read or
' conversion throws.
Imports daBaseServiceObjects
Imports daCheckStabMonitorClient
Imports daCheckStabMonitorInterfaces
Imports Telerik.ReportViewer.WinForms

Partial Public Class RfPanel2
  Inherits Telerik.WinControls.UI.RadForm

  ''' <summary>
  ''' pDeviceModel is compared against the exact strings "DRY", "iDRY", "iLIFE", "iBATH", "Bath" and
  ''' "Alfa 2012 WIS", so any other value falls into the general branches and gets every group. Some
  ''' later checks read DEVICEMODEL from the device itself instead of this argument, so the two can
  ''' disagree.
  ''' </summary>
  Private Sub prs_refreshParameters(ByVal pDeviceModel As String)
    ' vAcceptFC and vStatus are scratch Decimals reused for several unrelated device values.
    ' Convert.ToBoolean on a Decimal gives True for any nonzero value, so 0 unchecks a box and 1
    ' or any other number checks it.
    Dim vAcceptFC As Decimal
    Dim vStatus As Decimal
    Dim vRevision As Short
    Dim vVersion As Short
    Try
      ' When called from a non-UI thread the method returns at once without touching anything and
      ' without raising pr_setting, so the caller must marshal to the form's thread for the
      ' refresh to happen.
      If Me.rcbAcceptFC.InvokeRequired Then Exit Sub
      ' pr_setting stays True for the whole refresh and is cleared both at the end and in the
      ' Catch, so it is only seen True while these lists and checkboxes are being filled.
      pr_setting = True

      'Parametri di servizio
      prs_setParameter("TITLE-SERVICEPAR", My.Resources.PAR_SERVICE, "")
      ' DRY and iDRY show only the working temperature, Alfa 2012 WIS shows neither, and all other
      ' models show both, each to one decimal, e.g. 37.24 becomes "37.2 °C".
      If (pDeviceModel = "DRY" OrElse pDeviceModel = "iDRY") Then   'solo DRY
        prs_setParameter("WORKINGTEMPERATURE", My.Resources.PI_WorkingTemp, Format(pr_daqDevice.getParameter("WORKINGTEMPERATURE", False), "#0.0") & " °C")
        prs_removeParameter("STANDBYTEMPERATURE")
      ElseIf pDeviceModel <> "Alfa 2012 WIS" Then 'tutti tranne Alfa 2012 WIS
        prs_setParameter("WORKINGTEMPERATURE", My.Resources.PI_WorkingTemp, Format(pr_daqDevice.getParameter("WORKINGTEMPERATURE", False), "#0.0") & " °C")
        prs_setParameter("STANDBYTEMPERATURE", My.Resources.PI_StandByTemp, Format(pr_daqDevice.getParameter("STANDBYTEMPERATURE", False), "#0.0") & " °C")
      Else
        prs_removeParameter("WORKINGTEMPERATURE")
        prs_removeParameter("STANDBYTEMPERATURE")
      End If

      ' Version and revision are later joined into one number by formatting each to two digits and
      ' concatenating, so version 4 revision 30 gives "0430", read as 430.
      vVersion = CType(pr_daqDevice.getParameter("VERSION", False), Short)
      vRevision = CType(pr_daqDevice.getParameter("REVISION", False), Short)
      'patch per correggere il problema della impostazione scorretta della velocita cuffia fino alla vers 1.5.3
      If (pDeviceModel = "iDRY" OrElse pDeviceModel = "Alfa 2012 WIS" OrElse pDeviceModel = "DRY") Then
        ' DRY, iDRY and Alfa 2012 WIS never list BATHSPEED, whatever their firmware.
        prs_removeParameter("BATHSPEED")
      Else
        If pDeviceModel = "iLIFE" OrElse pDeviceModel = "iBATH" Then
          ' BATHSPEED for iLIFE and iBATH needs both an ISERIESVER of at least "1.5.3" and the
          ' firmware gate below. ISERIESVER is compared as a version number, component by
          ' component.
          If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_daqDevice.getParameter("ISERIESVER", False), "1.5.3") AndAlso Not (CInt(Format(vVersion, "00") & Format(vRevision, "00")) < 430 AndAlso CInt(Format(vVersion, "00") & Format(vRevision, "00")) <> 0) Then
            ' The speed is shown as an integer with the suffix " %*10", e.g. 12 becomes "12 %*10".
            prs_setParameter("BATHSPEED", My.Resources.PI_BathSpeed, Format(pr_daqDevice.getParameter("BATHSPEED", False), "#0") & " %*10")
          Else
            prs_removeParameter("BATHSPEED")
          End If
        Else  'altrimenti tutti gli altri
          ' Firmware gate: BATHSPEED is hidden only when the joined number is nonzero and below
          ' 430. Version 4 revision 29 gives 429, hidden; 4 and 30 give 430, shown; 5 and 1 give
          ' 501, shown; 0 and 0 give 0, which is shown rather than hidden.
          If Not (CInt(Format(vVersion, "00") & Format(vRevision, "00")) < 430 AndAlso CInt(Format(vVersion, "00") & Format(vRevision, "00")) <> 0) Then
            prs_setParameter("BATHSPEED", My.Resources.PI_BathSpeed, Format(pr_daqDevice.getParameter("BATHSPEED", False), "#0") & " %*10")
          Else
            prs_removeParameter("BATHSPEED")
          End If
        End If

      End If
      ' Bath and iBATH share one layout through the whole method: they lose the beep count, the
      ' correction factor, MCL, SAT and probe groups, the sample probe entries and most option
      ' checkboxes.
      If (pDeviceModel = "Bath" OrElse pDeviceModel = "iBATH") Then  'Solo Bath
        prs_removeParameter("BEEPCOUNT")
      Else
        prs_setParameter("BEEPCOUNT", My.Resources.PI_BeepCount, Format(pr_daqDevice.getParameter("BEEPCOUNT", False), "#0"))
      End If
      ' The password row is set for every model with an empty value, so this method never writes
      ' the current password into the list.
      prs_setParameter("PASSWORD", My.Resources.PI_NewPass, "")

      'Parametri delle sonde
      'Parametri del fattore di correzione
      If (pDeviceModel = "Bath" OrElse pDeviceModel = "iBATH") Then  'Solo Bath
        prs_removeParameter("TITLE-FACTORPAR")
        prs_removeParameter("CORRECTIONFACTOR")
        prs_removeParameter("CORRECTIONFACTORMIN")
        prs_removeParameter("CORRECTIONFACTORMAX")

        'Parametri di MCO
        prs_removeReadOnlyParameter("TITLE-MCOPAR")
        ' The MCO rows live in the read-only list, so they are removed with the read-only variant
        ' here and filled in the read-only section further down for other models.
        prs_removeReadOnlyParameter("MCOMEMORIES")
        prs_removeReadOnlyParameter("MCOSAMPLETIME")

        'Parametri di MCL
        prs_removeParameter("TITLE-MCLPAR")
        prs_removeParameter("MCLSTABILITYTIME")
        prs_removeParameter("MCLSTABILITYRANGE")
        prs_removeParameter("MCLDURATION")
        prs_removeParameter("MCLSAMPLETIME")

        'Parametri di SAT
        prs_removeParameter("TITLE-SATPAR")
        prs_removeParameter("SATDIFLIMIT")
        prs_removeParameter("SATURATION0FACTOR")

        'Parametri della sonda
        prs_removeParameter("TITLE-PROBEPAR")
        prs_removeParameter("CELLSERIAL")
        prs_removeParameter("CELLCONSTANT")
        prs_removeParameter("PROBECALIBRATIONDURATION")
      Else
        'Parametri del fattore di correzione
        prs_setParameter("TITLE-FACTORPAR", My.Resources.PAR_FACTOR, "")
        ' The correction factor and its bounds are shown to one decimal in %/°C. The same MIN and
        ' MAX values later decide whether rcbAcceptFC starts checked.
        prs_setParameter("CORRECTIONFACTOR", My.Resources.PI_CorrectionFactor, Format(pr_daqDevice.getParameter("CORRECTIONFACTOR", False), "#0.0") & " %/°C")
        prs_setParameter("CORRECTIONFACTORMIN", My.Resources.PI_CorrectionFactorMIN, Format(pr_daqDevice.getParameter("CORRECTIONFACTORMIN", False), "#0.0") & " %/°C")
        prs_setParameter("CORRECTIONFACTORMAX", My.Resources.PI_CorrectionFactorMAX, Format(pr_daqDevice.getParameter("CORRECTIONFACTORMAX", False), "#0.0") & " %/°C")

        'Parametri di MCL
        prs_setParameter("TITLE-MCLPAR", My.Resources.PAR_MCL, "")
        ' MCL values go through CStr rather than Format, so they appear exactly as the device
        ' returns them, with only a unit appended.
        prs_setParameter("MCLSTABILITYTIME", My.Resources.PI_LongMinicontactStability, CStr(pr_daqDevice.getParameter("MCLSTABILITYTIME", False)) & " Sec")
        prs_setParameter("MCLSTABILITYRANGE", My.Resources.PI_LongMinicontactConductivity, CStr(pr_daqDevice.getParameter("MCLSTABILITYRANGE", False)) & " µS")
        prs_setParameter("MCLDURATION", My.Resources.PI_LongMinicontactMax, CStr(pr_daqDevice.getParameter("MCLDURATION", False)) & " Sec")
        prs_setParameter("MCLSAMPLETIME", My.Resources.PI_MinicontactSample, CStr(pr_daqDevice.getParameter("MCLSAMPLETIME", False)) & " Sec")

        'Parametri di SAT
        prs_setParameter("TITLE-SATPAR", My.Resources.PAR_SAT, "")
        prs_setParameter("SATDIFLIMIT", My.Resources.PI_ConductivityEvalSAT, Format(pr_daqDevice.getParameter("SATDIFLIMIT", False), "#0.0") & " µS")
        prs_setParameter("SATURATION0FACTOR", My.Resources.PI_PwrSaturation, CStr(pr_daqDevice.getParameter("SATURATION0FACTOR", False)) & " %")

        'Parametri della sonda
        'CELLSERIAL
        prs_setParameter("TITLE-PROBEPAR", My.Resources.PAR_PROBES, "")
        ' A non-empty CELLSERIAL is parsed as base 16 and shown in decimal with the 'Sub' label,
        ' e.g. "1F" becomes "31". An empty value shows the 'Ins' label with no number. A value
        ' that is not valid hex throws, and the Catch ends the whole refresh there.
        If (pr_daqDevice.getParameter("CELLSERIAL", False) > "") Then
          prs_setParameter("CELLSERIAL", My.Resources.PI_CellSerialSub, CStr(Convert.ToInt32(CStr(pr_daqDevice.getParameter("CELLSERIAL", False)), 16)))
        Else
          prs_setParameter("CELLSERIAL", My.Resources.PI_CellSerialIns, "")
        End If
        prs_setParameter("CELLCONSTANT", My.Resources.PI_CellConst, Format(pr_daqDevice.getParameter("CELLCONSTANT", False), "#0.00"))
        prs_setParameter("PROBECALIBRATIONDURATION", My.Resources.PI_CalibrationValidDay, CStr(pr_daqDevice.getParameter("PROBECALIBRATIONDURATION", False)) & " Days")
      End If

      'Parametri della pt100
      prs_setParameter("TITLE-PT100PAR", My.Resources.PAR_PT100, "")
      'SAMPLEPROBEOFFSET
      If (pDeviceModel = "Bath" OrElse pDeviceModel = "iBATH") Then  'Solo Bath
        prs_removeParameter("SAMPLEPROBEOFFSET")
      Else
        ' This is the editable copy of the sample probe offset. The same key is written again to
        ' the configuration list below with format "##0.0".
        prs_setParameter("SAMPLEPROBEOFFSET", My.Resources.PI_OffsetSampleTemp, Format(pr_daqDevice.getParameter("SAMPLEPROBEOFFSET", False), "#0.0") & " °C")
      End If

      'Parametri della termocoppia
      'NTCOFFSET
      'BATHPROBEOFFSET
      If (pDeviceModel <> "Alfa 2012 WIS") Then 'tutti tranne Alfa 2012 WIS
        ' The bath probe offset uses a DRY-specific label for DRY and iDRY. The NTC offset is
        ' hidden only for Bath and iBATH, and Alfa 2012 WIS drops both.
        If (pDeviceModel = "DRY" OrElse pDeviceModel = "iDRY") Then   'solo DRY
          prs_setParameter("BATHPROBEOFFSET", My.Resources.DRY_PI_OffsetBathTemp, Format(pr_daqDevice.getParameter("BATHPROBEOFFSET", False), "#0.0") & " °C")
        Else
          prs_setParameter("BATHPROBEOFFSET", My.Resources.PI_OffsetBathTemp, Format(pr_daqDevice.getParameter("BATHPROBEOFFSET", False), "#0.0") & " °C")
        End If
        If (pDeviceModel = "Bath" OrElse pDeviceModel = "iBATH") Then  'Solo Bath
          prs_removeParameter("NTCOFFSET")
        Else
          prs_setParameter("NTCOFFSET", My.Resources.PI_NCToffset, Format(pr_daqDevice.getParameter("NTCOFFSET", False), "#0.0") & " °C")
        End If
      Else
        prs_removeParameter("BATHPROBEOFFSET")
        prs_removeParameter("NTCOFFSET")
      End If

      '=============================================================================================
      'Operate parameters
      If (pDeviceModel <> "Alfa 2012 WIS") Then
        ' Room temperature goes to the read-only list for every model except Alfa 2012 WIS.
        prs_setReadOnlyParameter("TITLE-ROOMDATA", My.Resources.PAR_ROOMDATA, "")
        prs_setReadOnlyParameter("ROOMTEMPERATURE", My.Resources.PI_RoomTemp, Format(pr_daqDevice.getParameter("ROOMTEMPERATURE", False), "#0.0") & " °C")
      Else
        prs_removeReadOnlyParameter("TITLE-ROOMDATA")
        prs_removeReadOnlyParameter("ROOMTEMPERATURE")
      End If
      If (pDeviceModel = "Bath" OrElse pDeviceModel = "iBATH") Then  'Solo Bath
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
        ' Cell life and insertion date are filled only when CELLLIFEPERC is numeric and
        ' CELLSTARTDATETIME is a date. Otherwise both rows stay in the list with empty values.
        If (IsNumeric(pr_daqDevice.getParameter("CELLLIFEPERC", False)) AndAlso IsDate(pr_daqDevice.getParameter("CELLSTARTDATETIME", False))) Then
          ' iLIFE and iDRY devices with ISERIESVER at least 4.3.5 show ISERIESLIFE as it is. Every
          ' other case shows 100 minus CELLLIFEPERC, so a stored 30 appears as "70 %".
          If (pr_daqDevice.getParameter("DEVICEMODEL", False) = "iLIFE" OrElse pr_daqDevice.getParameter("DEVICEMODEL", False) = "iDRY") AndAlso TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_daqDevice.getParameter("ISERIESVER", False), "4.3.5") Then
            prs_setReadOnlyParameter("CELLLIFEPERC", My.Resources.PI_CellLife, Format(pr_daqDevice.getParameter("ISERIESLIFE", False), "#0") & " %")
          Else
            prs_setReadOnlyParameter("CELLLIFEPERC", My.Resources.PI_CellLife, Format(100 - pr_daqDevice.getParameter("CELLLIFEPERC", False), "#0") & " %")
          End If
          ' The date is formatted day, month, then four-digit year, separated by slashes.
          prs_setReadOnlyParameter("CELLSTARTDATETIME", My.Resources.PI_CellInsertDate, Format(pr_daqDevice.getParameter("CELLSTARTDATETIME", False), "dd/MM/yyyy"))
        Else
          prs_setReadOnlyParameter("CELLLIFEPERC", My.Resources.PI_CellLife, "")
          prs_setReadOnlyParameter("CELLSTARTDATETIME", My.Resources.PI_CellInsertDate, "")
        End If
        prs_setReadOnlyParameter("TITLE-LOGDATA", My.Resources.PAR_LOGDATA, "")
        ' This sits inside the non-Bath branch and repeats the Alfa 2012 WIS test, so only that
        ' model loses the SAT analysis counters while still keeping the MCO and MCL counters.
        If (pDeviceModel <> "Alfa 2012 WIS") Then
          prs_setReadOnlyParameter("PROBESATANALYSISNUMBER", My.Resources.PI_ProbeSatAnaly, CStr(pr_daqDevice.getParameter("PROBESATANALYSISNUMBER", False)))
        Else
          prs_removeReadOnlyParameter("PROBESATANALYSISNUMBER")
        End If
        prs_setReadOnlyParameter("PROBEMCOANALYSISNUMBER", My.Resources.PI_ProbeMiniAnaly, CStr(pr_daqDevice.getParameter("PROBEMCOANALYSISNUMBER", False)))
        prs_setReadOnlyParameter("PROBEMCLANALYSISNUMBER", My.Resources.PI_ProbeLogMiniAnal, CStr(pr_daqDevice.getParameter("PROBEMCLANALYSISNUMBER", False)))
        If (pDeviceModel <> "Alfa 2012 WIS") Then
          prs_setReadOnlyParameter("DEVICESATANALYSISNUMBER", My.Resources.PI_DeviceSatAnaly, CStr(pr_daqDevice.getParameter("DEVICESATANALYSISNUMBER", False)))
        Else
          prs_removeReadOnlyParameter("DEVICESATANALYSISNUMBER")
        End If
        prs_setReadOnlyParameter("DEVICEMCOANALYSISNUMBER", My.Resources.PI_DeviceMinicontactAnalysis, CStr(pr_daqDevice.getParameter("DEVICEMCOANALYSISNUMBER", False)))
        prs_setReadOnlyParameter("DEVICEMCLANALYSISNUMBER", My.Resources.PI_DeviceLongMiniAnalysis, CStr(pr_daqDevice.getParameter("DEVICEMCLANALYSISNUMBER", False)))
        ' MCO settings are listed as read-only here, matching their removal from the read-only
        ' list in the Bath branch above.
        prs_setReadOnlyParameter("TITLE-MCOPAR", My.Resources.PAR_MCO, "")
        prs_setReadOnlyParameter("MCOMEMORIES", My.Resources.PI_MinicontactMem, CStr(pr_daqDevice.getParameter("MCOMEMORIES", False)))
        prs_setReadOnlyParameter("MCOSAMPLETIME", My.Resources.PI_MinicontactSample, CStr(pr_daqDevice.getParameter("MCOSAMPLETIME", False)) & " Sec")
      End If

      ' Configuration parameters
      'Parametri della strumentazione
      'SERIAL
      If (pr_daqDevice.getParameter("SERIAL", False) > "") Then
        ' SERIAL follows the same hex-to-decimal rule as CELLSERIAL, but keeps one label whether
        ' the value is present or empty.
        prs_setConfParameter("SERIAL", My.Resources.PI_Serial, CStr(Convert.ToInt32(CStr(pr_daqDevice.getParameter("SERIAL", False)), 16)))
      Else
        prs_setConfParameter("SERIAL", My.Resources.PI_Serial, "")
      End If
      prs_setConfParameter("CREATINGMONTH", My.Resources.PI_MonthBuilt, Format(pr_daqDevice.getParameter("CREATINGMONTH", False), "00"))
      ' CREATINGMONTH is padded to two digits, so 3 gives "03". CREATINGYEAR has 2000 added and is
      ' padded to four digits, so a stored 15 is shown as "2015".
      prs_setConfParameter("CREATINGYEAR", My.Resources.PI_YearBuilt, Format(pr_daqDevice.getParameter("CREATINGYEAR", False) + 2000, "0000"))

      'Parametri delle sonde
      'Calibration Factor
      If (pDeviceModel = "Bath" OrElse pDeviceModel = "iBATH") Then  'Solo Bath
        ' This removes the configuration copies of the sample probe entries. The editable
        ' SAMPLEPROBEOFFSET row was handled separately above.
        prs_removeConfParameter("SAMPLEPROBEOFFSET")
        prs_removeConfParameter("SAMPLEPROBEBIAS")
        prs_removeConfParameter("SAMPLEPROBESLOPE")
      Else
        'SAMPLEPROBEBIAS
        prs_setConfParameter("SAMPLEPROBEBIAS", My.Resources.PI_SampleProbeBias, CStr(pr_daqDevice.getParameter("SAMPLEPROBEBIAS", False)))
        'SAMPLEPROBESLOPE
        prs_setConfParameter("SAMPLEPROBESLOPE", My.Resources.PI_SampleProbeSlope, CStr(pr_daqDevice.getParameter("SAMPLEPROBESLOPE", False)))
        'SAMPLEPROBEOFFSET
        prs_setConfParameter("SAMPLEPROBEOFFSET", My.Resources.PI_SampleProbeOffset, Format(pr_daqDevice.getParameter("SAMPLEPROBEOFFSET", False), "##0.0"))
      End If
      ' Bath probe bias, slope and offset appear for every model except Alfa 2012 WIS. DRY and
      ' iDRY differ only in using the DRY label resources.
      If (pDeviceModel = "DRY" OrElse pDeviceModel = "iDRY") Then   'solo DRY
        'BATHPROBEBIAS
        prs_setConfParameter("BATHPROBEBIAS", My.Resources.DRY_PI_BathProbeBias, CStr(pr_daqDevice.getParameter("BATHPROBEBIAS", False)))
        'BATHPROBESLOPE
        prs_setConfParameter("BATHPROBESLOPE", My.Resources.DRY_PI_BathProbeSlope, CStr(pr_daqDevice.getParameter("BATHPROBESLOPE", False)))
        'BATHPROBEOFFSET
        prs_setConfParameter("BATHPROBEOFFSET", My.Resources.DRY_PI_BathProbeOffset, Format(pr_daqDevice.getParameter("BATHPROBEOFFSET", False), "##0.0"))
      Else
        If (pDeviceModel <> "Alfa 2012 WIS") Then 'tutto tranne le Alfa 2012 WIS
          'BATHPROBEBIAS
          prs_setConfParameter("BATHPROBEBIAS", My.Resources.PI_BathProbeBias, CStr(pr_daqDevice.getParameter("BATHPROBEBIAS", False)))
          'BATHPROBESLOPE
          prs_setConfParameter("BATHPROBESLOPE", My.Resources.PI_BathProbeSlope, CStr(pr_daqDevice.getParameter("BATHPROBESLOPE", False)))
          'BATHPROBEOFFSET
          prs_setConfParameter("BATHPROBEOFFSET", My.Resources.PI_BathProbeOffset, Format(pr_daqDevice.getParameter("BATHPROBEOFFSET", False), "##0.0"))
        Else
          prs_removeConfParameter("BATHPROBEBIAS")
          prs_removeConfParameter("BATHPROBESLOPE")
          prs_removeConfParameter("BATHPROBEOFFSET")
        End If
      End If

      If (pDeviceModel = "Bath" OrElse pDeviceModel = "iBATH") Then  'Solo Bath
        prs_removeConfParameter("SAMPLEPROBEFIRSTCALPOINT")
        prs_removeConfParameter("SAMPLEPROBESECONDCALPOINT")
      Else
        'SAMPLEPROBEFIRSTCALPOINT
        prs_setConfParameter("SAMPLEPROBEFIRSTCALPOINT", My.Resources.PI_FirstSamplePP, CStr(pr_daqDevice.getParameter("SAMPLEPROBEFIRSTCALPOINT", False)))
        'SAMPLEPROBESECONDCALPOINT
        prs_setConfParameter("SAMPLEPROBESECONDCALPOINT", My.Resources.PI_SecondSamplePP, CStr(pr_daqDevice.getParameter("SAMPLEPROBESECONDCALPOINT", False)))
      End If
      ' This is the same model split as the bias, slope and offset block, applied to the two bath
      ' probe calibration points.
      If (pDeviceModel = "DRY" OrElse pDeviceModel = "iDRY") Then   'solo DRY
        'BATHPROBEFIRSTCALPOINT
        prs_setConfParameter("BATHPROBEFIRSTCALPOINT", My.Resources.DRY_PI_FirstBathPP, CStr(pr_daqDevice.getParameter("BATHPROBEFIRSTCALPOINT", False)))
        'BATHPROBESECONDCALPOINT
        prs_setConfParameter("BATHPROBESECONDCALPOINT", My.Resources.DRY_PI_SecondBathPP, CStr(pr_daqDevice.getParameter("BATHPROBESECONDCALPOINT", False)))
      Else
        If (pDeviceModel <> "Alfa 2012 WIS") Then    'tutto tranne le Alfa 2012 WIS
          'BATHPROBEFIRSTCALPOINT
          prs_setConfParameter("BATHPROBEFIRSTCALPOINT", My.Resources.PI_FirstBathPP, CStr(pr_daqDevice.getParameter("BATHPROBEFIRSTCALPOINT", False)))
          'BATHPROBESECONDCALPOINT
          prs_setConfParameter("BATHPROBESECONDCALPOINT", My.Resources.PI_SecondBathPP, CStr(pr_daqDevice.getParameter("BATHPROBESECONDCALPOINT", False)))
        Else
          prs_removeConfParameter("BATHPROBEFIRSTCALPOINT")
          prs_removeConfParameter("BATHPROBESECONDCALPOINT")
        End If
      End If

      ' For Bath and iBATH the option boxes and the read-only list are hidden. rcbFreezerON keeps
      ' its state, loaded from FREEZERON.
      If (pDeviceModel = "Bath" OrElse pDeviceModel = "iBATH") Then  'Solo Bath
        rcbAcceptFC.Visible = False
        cbSatMode.Visible = False
        vStatus = pr_daqDevice.getParameter("FREEZERON", False)
        rcbFreezerON.IsChecked = Convert.ToBoolean(vStatus)
        'nasconte
        rcbDispenser.Visible = False
        rcbStabilabSimulation.Visible = False
        rcbISTCDissolution.Visible = False
        rcbAutomaticOutON.Visible = False
        rcbMCLFC.Visible = False
        rcbMCLAutoScale.Visible = False
        rcbExportON.Visible = False
        rcbCSVON.Visible = False
        rcbBekerClosed.Visible = False
        'parametri di operazione sola lettura
        lvReadOnlyPars.Visible = False
      Else
        rcbAcceptFC.Visible = True
        cbSatMode.Visible = True
        rcbAutomaticOutON.Visible = True
        rcbMCLFC.Visible = True
        rcbMCLAutoScale.Visible = True
        rcbExportON.Visible = True
        rcbCSVON.Visible = True
        lvReadOnlyPars.Visible = True
        ' ISTC options appear only when pr_istcenabled is set. Stabilab simulation also needs
        ' ISERIESVER of at least 4.7.7 on iLIFE and iDRY devices, while other models show it with
        ' no version check.
        If pr_istcenabled Then
          rcbISTCDissolution.Visible = True
          If pr_daqDevice.getParameter("DEVICEMODEL", False) = "iLIFE" OrElse pr_daqDevice.getParameter("DEVICEMODEL", False) = "iDRY" Then
            If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_daqDevice.getParameter("ISERIESVER", False), "4.7.7") Then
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

        'accettato il fattore di correzione
        pr_acceptStateMod = True
        ' The correction factor counts as accepted only when MAX is strictly greater than MIN. MIN
        ' 1.5 and MAX 2.5 check the box, while equal values such as 2.0 and 2.0 leave it
        ' unchecked.
        If pr_daqDevice.getParameter("CORRECTIONFACTORMAX", False) > pr_daqDevice.getParameter("CORRECTIONFACTORMIN", False) Then
          rcbAcceptFC.IsChecked = True
        Else
          rcbAcceptFC.IsChecked = False
        End If
        pr_acceptStateMod = False

        'leggo il range di temperatura per la saturazione
        vAcceptFC = pr_daqDevice.getParameter("SATURATIONBOTTOMTEMPERATURE", False)
        vStatus = pr_daqDevice.getParameter("SATURATIONTOPTEMPERATURE", False)
        ' The bottom and top saturation temperatures are handed over together, bottom first.
        prs_setSatMode(vAcceptFC, vStatus)

        vAcceptFC = pr_daqDevice.getParameter("SATURATIONAUTOEXIT", False)
        vStatus = pr_daqDevice.getParameter("FREEZERON", False)
        rcbAutomaticOutON.IsChecked = Convert.ToBoolean(vAcceptFC)
        rcbFreezerON.IsChecked = Convert.ToBoolean(vStatus)
        ' rcbBekerClosed is shown only when ISTC is enabled, but its checked state is loaded from
        ' BEKERCLOSED either way.
        If pr_istcenabled Then  'Solo con la DISSOLUTION abilitata
          rcbBekerClosed.Visible = True
        Else
          rcbBekerClosed.Visible = False
        End If
        rcbBekerClosed.IsChecked = pr_daqDevice.getParameter("BEKERCLOSED", False)

        vAcceptFC = pr_daqDevice.getParameter("MCLWITHFC", False)
        vStatus = pr_daqDevice.getParameter("MCLWITHAUTOSCALE", False)
        rcbMCLFC.IsChecked = Convert.ToBoolean(vAcceptFC)
        rcbMCLAutoScale.IsChecked = Convert.ToBoolean(vStatus)
        'Export
        vAcceptFC = pr_daqDevice.getParameter("EXPORTENABLED", False)
        rcbExportON.IsChecked = Convert.ToBoolean(vAcceptFC)
        vAcceptFC = pr_daqDevice.getParameter("CSVENABLED", False)
        rcbCSVON.IsChecked = Convert.ToBoolean(vAcceptFC)
        'Stabilab simulation
        If pr_daqDevice.getParameter("SIMSTABILAB", False) Then
          rcbStabilabSimulation.Checked = True
        Else
          rcbStabilabSimulation.Checked = False
        End If
        'istc cup enabled
        If pr_daqDevice.getParameter("ISTCUPENABLED", False) Then
          rcbISTCDissolution.Checked = True
        Else
          rcbISTCDissolution.Checked = False
        End If
      End If

      'Test Mode
      If VerifyPassword(True, True) Then
        prs_setConfParameter("TESTMODE", "Test Mode", CStr(pr_daqDevice.getParameter("TESTMODE", False)))
        If (pDeviceModel = "Bath" OrElse pDeviceModel = "iBATH") Then  'Solo Bath
          prs_removeConfParameter("ISTCWAITINGTIME")
          prs_removeConfParameter("ISTCUPTEMP")
          prs_removeConfParameter("ISTCDOWNTEMP")

        Else
          ' The waiting time is shown as whole minutes, and the two ISTC temperatures to one
          ' decimal.
          prs_setConfParameter("ISTCWAITINGTIME", "ISTC KHT Dissolution time (Min)", Format(pr_daqDevice.getParameter("ISTCWAITINGTIME", False), "##0"))
          prs_setConfParameter("ISTCUPTEMP", "ISTC KHT Dissolution temperature (°C)", Format(pr_daqDevice.getParameter("ISTCUPTEMP", False), "##0.0"))
          prs_setConfParameter("ISTCDOWNTEMP", "ISTC Analysis temperature (°C)", Format(pr_daqDevice.getParameter("ISTCDOWNTEMP", False), "##0.0"))
        End If
      Else
        prs_removeConfParameter("TESTMODE")
        prs_removeConfParameter("ISTCWAITINGTIME")
        prs_removeConfParameter("ISTCUPTEMP")
        prs_removeConfParameter("ISTCDOWNTEMP")
      End If
      pr_setting = False
    Catch ex As Exception
      ' Every exception is swallowed here: rows already written keep their new values, later rows
      ' keep whatever they had before, and only pr_setting is reset.
      pr_setting = False
    End Try
  End Sub
End Class
