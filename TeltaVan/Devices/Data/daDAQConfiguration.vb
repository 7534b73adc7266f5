' Holds one DAQ device's configuration and status as typed protected fields, reached through
' string keys. SetParameter and GetParameter map each upper-case key to one field, and IsParameter
' lists the keys that are accepted. Copy reads, from another record, each key that record
' recognises. Values arrive as Object and are converted implicitly to the field's type. A failed
' conversion or an unknown key becomes an ApplicationException tagged with DevCommType. Two keys
' carry logic: setting a different CELLSERIAL clears the probe counters and calibration state, and
' reading CELLLIFEPERC recomputes cell wear and can change other fields.
Imports TeltaVan.Interfaces


Namespace Devices.Data
''' <summary>
''' Callers use it like the other records behind the shared interface. They create one with
''' NewDataComm, fill it with SetParameter or Copy, and read it with GetParameter, usually after
''' checking IsParameter. The fields are Protected, so a subclass can assign them directly. Doing so
''' skips the cell-swap reset that SetParameter performs for CELLSERIAL.
''' </summary>
Public Class daDAQConfiguration
    Implements TeltaVan.Interfaces.daStdDataCommInterface


#Region "Variabili private"
    ''' <summary>
    ''' The constructor puts this marker into the cell constant, the three working temperatures,
    ''' both saturation temperatures, the four calibration points and the correction factor. A value
    ''' never received can then be told apart from a real one. Nothing in this class compares
    ''' against it, so code that reads those keys has to test for it itself.
    ''' </summary>
    Protected Const CO_INVALID = 88888

    ''' <summary>
    ''' Int16 counter, zeroed by the constructor. It is only stored and returned, with no range
    ''' check.
    ''' </summary>
    Protected pr_upgradeprogress As Int16
    Protected pr_matricola As String
    Protected pr_meseCostruzione As Int16
    Protected pr_annoCostruzione As Int16
    Protected pr_versioneSoftware As String
    ''' <summary>
    ''' Firmware version and revision are numeric Int16. SWVERSION (pr_versioneSoftware) is a
    ''' string, which lets GetParameter copy it straight into the cell version when that is empty.
    ''' </summary>
    Protected pr_versioneFirmware As Int16
    Protected pr_revisioneFirmware As Int16
    Protected pr_iseriesver As String
    ''' <summary>
    ''' Remaining-life figure for the cell. The constructor sets -1. While it stays negative,
    ''' GetParameter("CELLLIFEPERC") keeps its own usage-based estimate. Any value of 0 or more
    ''' replaces that estimate with 100 minus this value.
    ''' </summary>
    Protected pr_iserieslife As Int16
    Protected pr_tipoStrumento As String
    Protected pr_modelloStrumento As String
    Protected pr_color As String
    ''' <summary>
    ''' Bias and slope are Int32 and the offsets are Decimal. A fractional value given through
    ''' SetParameter or Copy is therefore rounded only for bias and slope. VB's implicit conversion
    ''' rounds half to even, so 2.5 is stored as 2 and 3.5 as 4.
    ''' </summary>
    Protected pr_biasCampione As Int32
    Protected pr_slopeCampione As Int32
    Protected pr_offsetCampione As Decimal
    Protected pr_biasBagno As Int32
    Protected pr_slopeBagno As Int32
    Protected pr_offsetBagno As Decimal
    Protected pr_offsetNTC As Decimal
    Protected pr_costanteCella As Decimal
    ''' <summary>
    ''' These temperatures start at CO_INVALID rather than zero, so a reader can see that no value
    ''' has arrived yet.
    ''' </summary>
    Protected pr_temperaturaLavoro As Decimal
    Protected pr_temperaturaIntermedia As Decimal
    Protected pr_temperaturaStandBy As Decimal
    Protected pr_autoUscitaSaturazione As Boolean
    Protected pr_compressoreFrigoON As Boolean
    Protected pr_memorieMinicontatto As Int16
    Protected pr_tempoCampionamentoMinicontatto As Int16
    ''' <summary>
    ''' The constructor seeds the MCL duration, stability time, range and sample time with non-zero
    ''' defaults (14400, 300, 5 and 5). A configuration that never received these keys still carries
    ''' those numbers. The stability end value starts at 0.
    ''' </summary>
    Protected pr_durataMCL As Int32
    Protected pr_fineDurataMCL As Boolean
    Protected pr_stabilityMCL As Boolean
    Protected pr_stabTimeMCL As Int32
    Protected pr_stabRangeMCL As Decimal
    Protected pr_stabEndMCL As Decimal
    Protected pr_tempoCampionamentoMCL As Int16
    ''' <summary>
    ''' The saturation bottom and top temperatures start at CO_INVALID. The 0 and 4 factors start at
    ''' 0.
    ''' </summary>
    Protected pr_temperaturaInfSaturazione As Decimal
    Protected pr_temperaturaSupSaturazione As Decimal
    Protected pr_fattore0Saturazione As Int16
    Protected pr_fattore4Saturazione As Int16
    ''' <summary>
    ''' The two sample-probe and two bath-probe calibration points all start at CO_INVALID until a
    ''' value is set or copied.
    ''' </summary>
    Protected pr_primoPuntoCalCampione As Decimal
    Protected pr_secondoPuntoCalCampione As Decimal
    Protected pr_primoPuntoCalBagno As Decimal
    Protected pr_secondoPuntoCalBagno As Decimal
    ''' <summary>
    ''' Cleared to False, together with both calibration dates and the probe analysis counters, when
    ''' SetParameter receives a CELLSERIAL different from an already set one.
    ''' </summary>
    Protected pr_calibrazioneSonda As Boolean
    ''' <summary>
    ''' CORRECTIONFACTORMIN and CORRECTIONFACTORMAX are stored beside this value, but no method here
    ''' clamps it between them.
    ''' </summary>
    Protected pr_fattoreCorrezione As Decimal
    Protected pr_bathspeed As Int32
    Protected pr_mcctemperature As Decimal
    Protected pr_conduttivitaCalPrima As Decimal
    Protected pr_conduttivitaCalDopo As Decimal
    ''' <summary>
    ''' Reached through the key SATDIFLIMIT. Several keys do not echo their field names, so use the
    ''' Select Case tables rather than the names to find a mapping.
    ''' </summary>
    Protected pr_differenzaconduttivita As Decimal

    Protected pr_csvabilitato As Boolean
    Protected pr_esportazioneabilitata As Boolean
    Protected pr_exporttype As String 'Print,ASCII,SMTP,PDF
    ''' <summary>
    ''' EXPORTEMAIL1 to EXPORTEMAIL5 fill these five slots independently, and the constructor starts
    ''' each one as an empty string.
    ''' </summary>
    Protected pr_esportattach As Boolean  'true invia allegato , false corpo email 
    Protected pr_esportemail1 As String
    Protected pr_esportemail2 As String
    Protected pr_esportemail3 As String
    Protected pr_esportemail4 As String
    Protected pr_esportemail5 As String
    Protected pr_smtpemail As String
    Protected pr_smtpserver As String
    Protected pr_smtplogin As String
    ''' <summary>
    ''' Kept as the exact string given and returned unchanged by GetParameter("SMTPPWD"). Nothing
    ''' here transforms it.
    ''' </summary>
    Protected pr_smtppwd As String
    ''' <summary>
    ''' The port is Int16, so a value above 32767 fails the conversion. SetParameter rethrows that
    ''' as its own ApplicationException, and Copy wraps it in its Copy error. The constructor
    ''' default is 25, the standard SMTP port.
    ''' </summary>
    Protected pr_smtpport As Int16
    Protected pr_smtpssl As Boolean
    Protected pr_notifyemail As String

    ''' <summary>
    ''' Calibration duration; the constructor sets 14. No method here derives the end time from it.
    ''' </summary>
    Protected pr_durataCalibrazioneSonda As Int16
    ''' <summary>
    ''' Both calibration dates start as Nothing, which for a Date means its default value, not a
    ''' null. SetParameter resets them to that same value when the cell serial changes.
    ''' </summary>
    Protected pr_dataCalibrazioneSonda As Date
    Protected pr_scadenzaCalibrazioneSonda As Date
    Protected pr_tipoCalibrazioneSonda As String
    Protected pr_usuraCellaCalibrazioneSonda As Int16
    ''' <summary>
    ''' The cell serial decides two things. In GetParameter, a non-empty serial turns on the
    ''' usage-based wear estimate. In SetParameter, changing it from one non-empty value to another
    ''' counts as a cell swap.
    ''' </summary>
    Protected pr_matricolaCella As String
    ''' <summary>
    ''' Read through CELLLIFEPERC, this field is overwritten by the computed estimate or the life
    ''' override whenever either applies. A value stored through SetParameter is returned unchanged
    ''' only while the cell serial is empty and pr_iserieslife is negative.
    ''' </summary>
    Protected pr_percentualeUsuraCella As Int16
    ''' <summary>
    ''' Cell insertion time, used for the age term of the wear estimate. If it is never set, its
    ''' default Date lies so far in the past that the age term alone pushes the estimate to its cap
    ''' of 100.
    ''' </summary>
    Protected pr_dataInserimentoCella As Date
    ''' <summary>
    ''' An empty cell version makes the next CELLLIFEPERC read stamp it with the software version.
    ''' It also resets the MCL probe counter and sets NEXTCOMMAND.
    ''' </summary>
    Protected pr_versioneCella As String
    ''' <summary>
    ''' Besides SetParameter and Copy, only the stamping branch in GetParameter("CELLLIFEPERC")
    ''' writes this field, and it writes "SET&amp;CML".
    ''' </summary>
    Protected pr_command As String

    ''' <summary>
    ''' Each analysis type has two counters, one for the device and one for the probe. Only the
    ''' probe counters are zeroed on a cell swap, and only they feed the wear estimate: MCL at
    ''' weight 1 or 2, MCO at 1, SAT at 2.
    ''' </summary>
    Protected pr_numeroAnalisiSATDevice As Integer
    Protected pr_numeroAnalisiSATSonda As Integer
    Protected pr_numeroAnalisiMCODevice As Integer
    Protected pr_numeroAnalisiMCOSonda As Integer
    Protected pr_numeroAnalisiMCLDevice As Integer
    Protected pr_numeroAnalisiMCLSonda As Integer
    ''' <summary>
    ''' Plain flags. The first two are not set by the constructor, so they keep the Boolean default
    ''' False until assigned.
    ''' </summary>
    Protected pr_mclFC As Boolean
    Protected pr_mclAutoScale As Boolean
    Protected pr_dosatore As Boolean
    Protected pr_chiusurabeker As Boolean

    ''' <summary>
    ''' The device name, like the download and upload paths and the six export-mode strings, is not
    ''' set in the constructor. GetParameter returns Nothing for them until a value is stored.
    ''' </summary>
    Protected pr_nomestrumento As String
    Protected pr_netinfo As String
    ''' <summary>
    ''' Range bounds kept only for callers. The constructor leaves them at 0.
    ''' </summary>
    Protected pr_fattoreCorrezioneMin As Decimal
    Protected pr_fattoreCorrezioneMax As Decimal
    ''' <summary>
    ''' Window position stored as Decimal and left at 0 by the constructor.
    ''' </summary>
    Protected pr_topFinestra As Decimal
    Protected pr_leftFinestra As Decimal
    Protected pr_simstabilab As Boolean
    ''' <summary>
    ''' The constructor sets the beep count to 3. No method here uses it.
    ''' </summary>
    Protected pr_beepcount As Integer

    Protected pr_mcoexpmode As String
    Protected pr_istexpmode As String
    Protected pr_mclexpmode As String
    Protected pr_mccexpmode As String
    Protected pr_fstexpmode As String
    Protected pr_satexpmode As String
    ''' <summary>
    ''' Window and object ids are Int16, so an id outside -32768 to 32767 fails conversion in
    ''' SetParameter or Copy.
    ''' </summary>
    Protected pr_windowid As Int16
    Protected pr_objectid As Int16
    ''' <summary>
    ''' The database server starts as the file name "daq.mdb", while the database name starts empty.
    ''' </summary>
    Protected pr_dbServer As String
    Protected pr_dbName As String
    Protected pr_magicEnabled As Boolean
    Protected pr_claristarEnabled As Boolean
    Protected pr_applicationPath As String
    Protected pr_downloadPath As String
    Protected pr_uploadPath As String
    ''' <summary>
    ''' Identifier under the key HISTRYID, spelled as it stands. The constructor zeroes it.
    ''' </summary>
    Protected pr_histryId As Integer

    ''' <summary>
    ''' Test mode is a free string with no checked values. It starts empty.
    ''' </summary>
    Protected pr_testmode As String

    'Temperature uptate
    Protected pr_istcupenabled As Boolean
    ''' <summary>
    ''' The constructor defaults are 30 for the waiting time, 30 for the up temperature and -4 for
    ''' the down temperature, with the ISTCUP feature off.
    ''' </summary>
    Protected pr_istcwaitingtime As Int16
    Protected pr_istcuptemp As Decimal
    Protected pr_istcdowntemp As Decimal

    'Dati standard interface
    Protected pr_txErrors As Integer
    ''' <summary>
    ''' Transfer counters under the keys DEVICETX and TXERRORS. The constructor zeroes pr_txOk
    ''' explicitly, and pr_txErrors relies on the Integer default 0.
    ''' </summary>
    Protected pr_txOk As Integer
#End Region


#Region " Standard "
    ''' <summary>
    ''' Pulls values from any record that implements the interface, not only from another
    ''' daDAQConfiguration. Assignments go straight to the fields, so the CELLSERIAL swap logic in
    ''' SetParameter does not run. If one conversion throws, the fields assigned before it keep
    ''' their new values and the rest stay as they were. The caller then receives a single
    ''' ApplicationException that wraps the original error.
    ''' </summary>
    Public Sub Copy(ByVal pStdDataComm As daStdDataCommInterface) Implements daStdDataCommInterface.Copy
        Try
            'Dati standard interface
            If pStdDataComm.IsParameter("TXERRORS") Then pr_txErrors = pStdDataComm.GetParameter("TXERRORS", False)
            If pStdDataComm.IsParameter("DEVICETX") Then pr_txOk = pStdDataComm.GetParameter("DEVICETX", False)

            'Copy data
            If pStdDataComm.IsParameter("HISTRYID") Then pr_histryId = pStdDataComm.GetParameter("HISTRYID", False)
            If pStdDataComm.IsParameter("APPPATH") Then pr_applicationPath = pStdDataComm.GetParameter("APPPATH", False)
            If pStdDataComm.IsParameter("UPGRADEPROGRESS") Then pr_upgradeprogress = pStdDataComm.GetParameter("UPGRADEPROGRESS", False)
            If pStdDataComm.IsParameter("DOWNLOADPATH") Then pr_downloadPath = pStdDataComm.GetParameter("DOWNLOADPATH", False)
            If pStdDataComm.IsParameter("UPLOADPATH") Then pr_uploadPath = pStdDataComm.GetParameter("UPLOADPATH", False)
            If pStdDataComm.IsParameter("MCLWITHFC") Then pr_mclFC = pStdDataComm.GetParameter("MCLWITHFC", False)
            If pStdDataComm.IsParameter("MCLWITHAUTOSCALE") Then pr_mclAutoScale = pStdDataComm.GetParameter("MCLWITHAUTOSCALE", False)
            If pStdDataComm.IsParameter("DISPENSERENABLED") Then pr_dosatore = pStdDataComm.GetParameter("DISPENSERENABLED", False)
            If pStdDataComm.IsParameter("BEKERCLOSED") Then pr_chiusurabeker = pStdDataComm.GetParameter("BEKERCLOSED", False)
            If pStdDataComm.IsParameter("DEVICENAME") Then pr_nomestrumento = pStdDataComm.GetParameter("DEVICENAME", False)
            If pStdDataComm.IsParameter("NETINFO") Then pr_netinfo = pStdDataComm.GetParameter("NETINFO", False)
            If pStdDataComm.IsParameter("DEVICETOP") Then pr_topFinestra = pStdDataComm.GetParameter("DEVICETOP", False)
            If pStdDataComm.IsParameter("DEVICELEFT") Then pr_leftFinestra = pStdDataComm.GetParameter("DEVICELEFT", False)
            If pStdDataComm.IsParameter("CORRECTIONFACTORMIN") Then pr_fattoreCorrezioneMin = pStdDataComm.GetParameter("CORRECTIONFACTORMIN", False)
            If pStdDataComm.IsParameter("CORRECTIONFACTORMAX") Then pr_fattoreCorrezioneMax = pStdDataComm.GetParameter("CORRECTIONFACTORMAX", False)
            If pStdDataComm.IsParameter("SIMSTABILAB") Then pr_simstabilab = pStdDataComm.GetParameter("SIMSTABILAB", False)
            If pStdDataComm.IsParameter("BEEPCOUNT") Then pr_beepcount = pStdDataComm.GetParameter("BEEPCOUNT", False)
            If pStdDataComm.IsParameter("MCOEXPMODE") Then pr_mcoexpmode = pStdDataComm.GetParameter("MCOEXPMODE", False)
            If pStdDataComm.IsParameter("MCLEXPMODE") Then pr_mclexpmode = pStdDataComm.GetParameter("MCLEXPMODE", False)
            If pStdDataComm.IsParameter("MCCEXPMODE") Then pr_mccexpmode = pStdDataComm.GetParameter("MCCEXPMODE", False)
            If pStdDataComm.IsParameter("ISTEXPMODE") Then pr_istexpmode = pStdDataComm.GetParameter("ISTEXPMODE", False)
            If pStdDataComm.IsParameter("FSTEXPMODE") Then pr_fstexpmode = pStdDataComm.GetParameter("FSTEXPMODE", False)
            If pStdDataComm.IsParameter("SATEXPMODE") Then pr_satexpmode = pStdDataComm.GetParameter("SATEXPMODE", False)
            If pStdDataComm.IsParameter("SATDIFLIMIT") Then pr_differenzaconduttivita = pStdDataComm.GetParameter("SATDIFLIMIT", False)

            If pStdDataComm.IsParameter("SERIAL") Then pr_matricola = pStdDataComm.GetParameter("SERIAL", False)
            If pStdDataComm.IsParameter("CREATINGMONTH") Then pr_meseCostruzione = pStdDataComm.GetParameter("CREATINGMONTH", False)
            If pStdDataComm.IsParameter("CREATINGYEAR") Then pr_annoCostruzione = pStdDataComm.GetParameter("CREATINGYEAR", False)
            If pStdDataComm.IsParameter("ISERIESVER") Then pr_iseriesver = pStdDataComm.GetParameter("ISERIESVER", False)
            If pStdDataComm.IsParameter("COLOR") Then pr_color = pStdDataComm.GetParameter("COLOR", False)
            If pStdDataComm.IsParameter("ISERIESLIFE") Then pr_iserieslife = pStdDataComm.GetParameter("ISERIESLIFE", False)
            If pStdDataComm.IsParameter("SWVERSION") Then pr_versioneSoftware = pStdDataComm.GetParameter("SWVERSION", False)
            If pStdDataComm.IsParameter("VERSION") Then pr_versioneFirmware = pStdDataComm.GetParameter("VERSION", False)
            If pStdDataComm.IsParameter("REVISION") Then pr_revisioneFirmware = pStdDataComm.GetParameter("REVISION", False)
            If pStdDataComm.IsParameter("DEVICETYPE") Then pr_tipoStrumento = pStdDataComm.GetParameter("DEVICETYPE", False)
            If pStdDataComm.IsParameter("DEVICEMODEL") Then pr_modelloStrumento = pStdDataComm.GetParameter("DEVICEMODEL", False)
            If pStdDataComm.IsParameter("SAMPLEPROBEBIAS") Then pr_biasCampione = pStdDataComm.GetParameter("SAMPLEPROBEBIAS", False)
            If pStdDataComm.IsParameter("SAMPLEPROBESLOPE") Then pr_slopeCampione = pStdDataComm.GetParameter("SAMPLEPROBESLOPE", False)
            If pStdDataComm.IsParameter("SAMPLEPROBEOFFSET") Then pr_offsetCampione = pStdDataComm.GetParameter("SAMPLEPROBEOFFSET", False)
            If pStdDataComm.IsParameter("BATHPROBEBIAS") Then pr_biasBagno = pStdDataComm.GetParameter("BATHPROBEBIAS", False)
            If pStdDataComm.IsParameter("BATHPROBESLOPE") Then pr_slopeBagno = pStdDataComm.GetParameter("BATHPROBESLOPE", False)
            If pStdDataComm.IsParameter("BATHPROBEOFFSET") Then pr_offsetBagno = pStdDataComm.GetParameter("BATHPROBEOFFSET", False)
            If pStdDataComm.IsParameter("NTCOFFSET") Then pr_offsetNTC = pStdDataComm.GetParameter("NTCOFFSET", False)
            If pStdDataComm.IsParameter("CELLCONSTANT") Then pr_costanteCella = pStdDataComm.GetParameter("CELLCONSTANT", False)
            If pStdDataComm.IsParameter("TEMPORARYTEMPERATURE") Then pr_temperaturaIntermedia = pStdDataComm.GetParameter("TEMPORARYTEMPERATURE", False)
            If pStdDataComm.IsParameter("WORKINGTEMPERATURE") Then pr_temperaturaLavoro = pStdDataComm.GetParameter("WORKINGTEMPERATURE", False)
            If pStdDataComm.IsParameter("STANDBYTEMPERATURE") Then pr_temperaturaStandBy = pStdDataComm.GetParameter("STANDBYTEMPERATURE", False)
            If pStdDataComm.IsParameter("SATURATIONAUTOEXIT") Then pr_autoUscitaSaturazione = pStdDataComm.GetParameter("SATURATIONAUTOEXIT", False)
            If pStdDataComm.IsParameter("FREEZERON") Then pr_compressoreFrigoON = pStdDataComm.GetParameter("FREEZERON", False)
            If pStdDataComm.IsParameter("BATHSPEED") Then pr_bathspeed = pStdDataComm.GetParameter("BATHSPEED", False)
            If pStdDataComm.IsParameter("MCOMEMORIES") Then pr_memorieMinicontatto = pStdDataComm.GetParameter("MCOMEMORIES", False)
            If pStdDataComm.IsParameter("MCOSAMPLETIME") Then pr_tempoCampionamentoMinicontatto = pStdDataComm.GetParameter("MCOSAMPLETIME", False)
            If pStdDataComm.IsParameter("MCLDURATION") Then pr_durataMCL = pStdDataComm.GetParameter("MCLDURATION", False)
            If pStdDataComm.IsParameter("MCLDURATIONEND") Then pr_fineDurataMCL = pStdDataComm.GetParameter("MCLDURATIONEND", False)
            If pStdDataComm.IsParameter("MCLSTABILITY") Then pr_stabilityMCL = pStdDataComm.GetParameter("MCLSTABILITY", False)
            If pStdDataComm.IsParameter("MCLSTABILITYTIME") Then pr_stabTimeMCL = pStdDataComm.GetParameter("MCLSTABILITYTIME", False)
            If pStdDataComm.IsParameter("MCLSTABILITYRANGE") Then pr_stabRangeMCL = pStdDataComm.GetParameter("MCLSTABILITYRANGE", False)
            If pStdDataComm.IsParameter("MCLSTABILITYEND") Then pr_stabEndMCL = pStdDataComm.GetParameter("MCLSTABILITYEND", False)
            If pStdDataComm.IsParameter("MCLSAMPLETIME") Then pr_tempoCampionamentoMCL = pStdDataComm.GetParameter("MCLSAMPLETIME", False)
            If pStdDataComm.IsParameter("SATURATIONBOTTOMTEMPERATURE") Then pr_temperaturaInfSaturazione = pStdDataComm.GetParameter("SATURATIONBOTTOMTEMPERATURE", False)
            If pStdDataComm.IsParameter("SATURATIONTOPTEMPERATURE") Then pr_temperaturaSupSaturazione = pStdDataComm.GetParameter("SATURATIONTOPTEMPERATURE", False)
            If pStdDataComm.IsParameter("SATURATION0FACTOR") Then pr_fattore0Saturazione = pStdDataComm.GetParameter("SATURATION0FACTOR", False)
            If pStdDataComm.IsParameter("SATURATION4FACTOR") Then pr_fattore4Saturazione = pStdDataComm.GetParameter("SATURATION4FACTOR", False)
            If pStdDataComm.IsParameter("SAMPLEPROBEFIRSTCALPOINT") Then pr_primoPuntoCalCampione = pStdDataComm.GetParameter("SAMPLEPROBEFIRSTCALPOINT", False)
            If pStdDataComm.IsParameter("SAMPLEPROBESECONDCALPOINT") Then pr_secondoPuntoCalCampione = pStdDataComm.GetParameter("SAMPLEPROBESECONDCALPOINT", False)
            If pStdDataComm.IsParameter("BATHPROBEFIRSTCALPOINT") Then pr_primoPuntoCalBagno = pStdDataComm.GetParameter("BATHPROBEFIRSTCALPOINT", False)
            If pStdDataComm.IsParameter("BATHPROBESECONDCALPOINT") Then pr_secondoPuntoCalBagno = pStdDataComm.GetParameter("BATHPROBESECONDCALPOINT", False)
            If pStdDataComm.IsParameter("PROBECALIBRATIONOK") Then pr_calibrazioneSonda = pStdDataComm.GetParameter("PROBECALIBRATIONOK", False)

            If pStdDataComm.IsParameter("EXPORTENABLED") Then pr_esportazioneabilitata = pStdDataComm.GetParameter("EXPORTENABLED", False)
            If pStdDataComm.IsParameter("EXPORTTYPE") Then pr_exporttype = pStdDataComm.GetParameter("EXPORTTYPE", False)
            If pStdDataComm.IsParameter("SMTPEMAIL") Then pr_smtpemail = pStdDataComm.GetParameter("SMTPEMAIL", False)
            If pStdDataComm.IsParameter("SMTPSERVER") Then pr_smtpserver = pStdDataComm.GetParameter("SMTPSERVER", False)
            If pStdDataComm.IsParameter("SMTPLOGIN") Then pr_smtplogin = pStdDataComm.GetParameter("SMTPLOGIN", False)
            If pStdDataComm.IsParameter("SMTPPWD") Then pr_smtppwd = pStdDataComm.GetParameter("SMTPPWD", False)
            If pStdDataComm.IsParameter("SMTPPORT") Then pr_smtpport = pStdDataComm.GetParameter("SMTPPORT", False)
            If pStdDataComm.IsParameter("SMTPSSL") Then pr_smtpssl = pStdDataComm.GetParameter("SMTPSSL", False)
            If pStdDataComm.IsParameter("NOTIFYEMAIL") Then pr_notifyemail = pStdDataComm.GetParameter("NOTIFYEMAIL", False)
            If pStdDataComm.IsParameter("EXPORTATTACH") Then pr_esportattach = pStdDataComm.GetParameter("EXPORTATTACH", False)
            If pStdDataComm.IsParameter("EXPORTEMAIL1") Then pr_esportemail1 = pStdDataComm.GetParameter("EXPORTEMAIL1", False)
            If pStdDataComm.IsParameter("EXPORTEMAIL2") Then pr_esportemail2 = pStdDataComm.GetParameter("EXPORTEMAIL2", False)
            If pStdDataComm.IsParameter("EXPORTEMAIL3") Then pr_esportemail3 = pStdDataComm.GetParameter("EXPORTEMAIL3", False)
            If pStdDataComm.IsParameter("EXPORTEMAIL4") Then pr_esportemail4 = pStdDataComm.GetParameter("EXPORTEMAIL4", False)
            If pStdDataComm.IsParameter("EXPORTEMAIL5") Then pr_esportemail5 = pStdDataComm.GetParameter("EXPORTEMAIL5", False)
            If pStdDataComm.IsParameter("CSVENABLED") Then pr_csvabilitato = pStdDataComm.GetParameter("CSVENABLED", False)

            If pStdDataComm.IsParameter("PROBECALIBRATIONDURATION") Then pr_durataCalibrazioneSonda = pStdDataComm.GetParameter("PROBECALIBRATIONDURATION", False)
            ' Each date key must hold something convertible to Date. A source that stores these as
            ' text in a format the conversion does not accept makes the whole Copy fail.
            If pStdDataComm.IsParameter("PROBECALIBRATIONDATETIME") Then pr_dataCalibrazioneSonda = pStdDataComm.GetParameter("PROBECALIBRATIONDATETIME", False)
            If pStdDataComm.IsParameter("PROBECALIBRATIONENDTIME") Then pr_scadenzaCalibrazioneSonda = pStdDataComm.GetParameter("PROBECALIBRATIONENDTIME", False)
            If pStdDataComm.IsParameter("PROBECALIBRATIONTYPE") Then pr_tipoCalibrazioneSonda = pStdDataComm.GetParameter("PROBECALIBRATIONTYPE", False)
            If pStdDataComm.IsParameter("PROBECALIBRATIONCELLLIFEPERC") Then pr_usuraCellaCalibrazioneSonda = pStdDataComm.GetParameter("PROBECALIBRATIONCELLLIFEPERC", False)
            ' The serial is assigned directly here, so copying a different cell serial does not
            ' zero the probe counters or the calibration state the way SetParameter does.
            If pStdDataComm.IsParameter("CELLSERIAL") Then pr_matricolaCella = pStdDataComm.GetParameter("CELLSERIAL", False)
            ' The order matters. When the source is a daDAQConfiguration with an empty cell
            ' version, this read runs the source's stamping branch. That branch changes the
            ' source's cell version, NEXTCOMMAND and MCL probe counter. Those keys are copied on
            ' later lines, so this record receives the values as they stand after the change.
            If pStdDataComm.IsParameter("CELLLIFEPERC") Then pr_percentualeUsuraCella = pStdDataComm.GetParameter("CELLLIFEPERC", False)
            If pStdDataComm.IsParameter("CELLSTARTDATETIME") Then pr_dataInserimentoCella = pStdDataComm.GetParameter("CELLSTARTDATETIME", False)
            If pStdDataComm.IsParameter("CELLVERSION") Then pr_versioneCella = pStdDataComm.GetParameter("CELLVERSION", False)
            If pStdDataComm.IsParameter("NEXTCOMMAND") Then pr_command = pStdDataComm.GetParameter("NEXTCOMMAND", False)
            If pStdDataComm.IsParameter("CORRECTIONFACTOR") Then pr_fattoreCorrezione = pStdDataComm.GetParameter("CORRECTIONFACTOR", False)
            If pStdDataComm.IsParameter("DEVICESATANALYSISNUMBER") Then pr_numeroAnalisiSATDevice = pStdDataComm.GetParameter("DEVICESATANALYSISNUMBER", False)
            If pStdDataComm.IsParameter("PROBESATANALYSISNUMBER") Then pr_numeroAnalisiSATSonda = pStdDataComm.GetParameter("PROBESATANALYSISNUMBER", False)
            If pStdDataComm.IsParameter("DEVICEMCOANALYSISNUMBER") Then pr_numeroAnalisiMCODevice = pStdDataComm.GetParameter("DEVICEMCOANALYSISNUMBER", False)
            If pStdDataComm.IsParameter("PROBEMCOANALYSISNUMBER") Then pr_numeroAnalisiMCOSonda = pStdDataComm.GetParameter("PROBEMCOANALYSISNUMBER", False)
            If pStdDataComm.IsParameter("DEVICEMCLANALYSISNUMBER") Then pr_numeroAnalisiMCLDevice = pStdDataComm.GetParameter("DEVICEMCLANALYSISNUMBER", False)
            If pStdDataComm.IsParameter("PROBEMCLANALYSISNUMBER") Then pr_numeroAnalisiMCLSonda = pStdDataComm.GetParameter("PROBEMCLANALYSISNUMBER", False)
            If pStdDataComm.IsParameter("SAMPLECALBEFORE") Then pr_conduttivitaCalPrima = pStdDataComm.GetParameter("SAMPLECALBEFORE", False)
            If pStdDataComm.IsParameter("SAMPLECALAFTER") Then pr_conduttivitaCalDopo = pStdDataComm.GetParameter("SAMPLECALAFTER", False)
            If pStdDataComm.IsParameter("WINDOWID") Then pr_windowid = pStdDataComm.GetParameter("WINDOWID", False)
            If pStdDataComm.IsParameter("OBJECTID") Then pr_objectid = pStdDataComm.GetParameter("OBJECTID", False)
            If pStdDataComm.IsParameter("DBSERVER") Then pr_dbServer = pStdDataComm.GetParameter("DBSERVER", False)
            If pStdDataComm.IsParameter("DBNAME") Then pr_dbName = pStdDataComm.GetParameter("DBNAME", False)
            If pStdDataComm.IsParameter("MAGICENABLED") Then pr_magicEnabled = pStdDataComm.GetParameter("MAGICENABLED", False)
            If pStdDataComm.IsParameter("TESTMODE") Then pr_testmode = pStdDataComm.GetParameter("TESTMODE", False)

            If pStdDataComm.IsParameter("ISTCUPENABLED") Then pr_istcupenabled = pStdDataComm.GetParameter("ISTCUPENABLED", False)
            If pStdDataComm.IsParameter("ISTCWAITINGTIME") Then pr_istcwaitingtime = pStdDataComm.GetParameter("ISTCWAITINGTIME", False)
            If pStdDataComm.IsParameter("ISTCUPTEMP") Then pr_istcuptemp = pStdDataComm.GetParameter("ISTCUPTEMP", False)
            If pStdDataComm.IsParameter("ISTCDOWNTEMP") Then pr_istcdowntemp = pStdDataComm.GetParameter("ISTCDOWNTEMP", False)

            If pStdDataComm.IsParameter("CLARISTARENABLED") Then pr_claristarEnabled = pStdDataComm.GetParameter("CLARISTARENABLED", False)
            If pStdDataComm.IsParameter("MCCTEMPERATURE") Then pr_mcctemperature = pStdDataComm.GetParameter("MCCTEMPERATURE", False)

        Catch exc As Exception
            ' The tag comes from this record's DevCommType. Any failure, including one inside the
            ' source's GetParameter, arrives as the inner exception.
            Throw New ApplicationException(DevCommType & "::: Copy ::: Catched Error", exc)
        End Try
    End Sub

    ''' <summary>
    ''' Nome identificativo delle istanz (utilizzato per esempio in una combobox o similari)
    ''' </summary>
    Public ReadOnly Property DevCommType() As String Implements daStdDataCommInterface.DevCommType
        Get
            ' This fixed tag prefixes every exception message thrown by Copy, GetParameter and
            ' SetParameter, so errors from this record can be told apart from those of other types
            ' behind the same interface.
            Return "DAQCONFIGURATION"
        End Get
    End Property

    ''' <summary>
    ''' Mostly a direct field lookup. CELLLIFEPERC is the exception: reading it recomputes cell wear
    ''' and can write four fields. Repeated reads of that key are therefore not free of side
    ''' effects, and a read after the cell insertion time has moved on returns a larger estimate.
    ''' </summary>
    Public Function GetParameter(pParameter As String, ByVal pTxRequest As Boolean) As Object Implements daStdDataCommInterface.GetParameter
        ' Keys are matched as exact strings. For example, "SERIAL" returns pr_matricola and
        ' "VERSION" the numeric firmware version.
        Select Case pParameter
            Case "TXERRORS"
                Return pr_txErrors
            Case "DEVICETX"
                Return pr_txOk
            Case "UPGRADEPROGRESS"
                Return pr_upgradeprogress
            Case "HISTRYID"
                Return pr_histryId
            Case "APPPATH"
                Return pr_applicationPath
            Case "UPLOADPATH"
                Return pr_uploadPath
            Case "DOWNLOADPATH"
                Return pr_downloadPath
            Case "MAGICENABLED"
                Return pr_magicEnabled
            Case "TESTMODE"
                Return pr_testmode
            Case "ISTCUPENABLED"
                Return pr_istcupenabled
            Case "ISTCWAITINGTIME"
                Return pr_istcwaitingtime
            Case "ISTCUPTEMP"
                Return pr_istcuptemp
            Case "ISTCDOWNTEMP"
                Return pr_istcdowntemp

            Case "CLARISTARENABLED"
                Return pr_claristarEnabled

            Case "MCLWITHFC"
                Return pr_mclFC
            Case "MCLWITHAUTOSCALE"
                Return pr_mclAutoScale
            Case "DISPENSERENABLED"
                Return pr_dosatore
            Case "BEKERCLOSED"
                Return pr_chiusurabeker
            Case "DEVICENAME"
                Return pr_nomestrumento
            Case "NETINFO"
                Return pr_netinfo
            Case "DEVICETOP"
                Return pr_topFinestra
            Case "DEVICELEFT"
                Return pr_leftFinestra
            Case "CORRECTIONFACTORMIN"
                Return pr_fattoreCorrezioneMin
            Case "CORRECTIONFACTORMAX"
                Return pr_fattoreCorrezioneMax
            Case "SIMSTABILAB"
                Return pr_simstabilab
            Case "BEEPCOUNT"
                Return pr_beepcount

            Case "MCOEXPMODE"
                Return pr_mcoexpmode
            Case "MCLEXPMODE"
                Return pr_mclexpmode
            Case "MCCEXPMODE"
                Return pr_mccexpmode
            Case "ISTEXPMODE"
                Return pr_istexpmode
            Case "FSTEXPMODE"
                Return pr_fstexpmode
            Case "SATEXPMODE"
                Return pr_satexpmode
            Case "SATDIFLIMIT"
                Return pr_differenzaconduttivita

            Case "SERIAL"
                Return pr_matricola
            Case "CREATINGMONTH"
                Return pr_meseCostruzione
            Case "CREATINGYEAR"
                Return pr_annoCostruzione
            Case "COLOR"
                Return pr_color
            Case "ISERIESVER"
                Return pr_iseriesver
            Case "ISERIESLIFE"
                Return pr_iserieslife
            Case "SWVERSION"
                Return pr_versioneSoftware
            Case "VERSION"
                Return pr_versioneFirmware
            Case "REVISION"
                Return pr_revisioneFirmware
            Case "DEVICETYPE"
                Return pr_tipoStrumento
            Case "DEVICEMODEL"
                Return pr_modelloStrumento
            Case "SAMPLEPROBEBIAS"
                Return pr_biasCampione
            Case "SAMPLEPROBESLOPE"
                Return pr_slopeCampione
            Case "SAMPLEPROBEOFFSET"
                Return pr_offsetCampione
            Case "BATHPROBEBIAS"
                Return pr_biasBagno
            Case "BATHPROBESLOPE"
                Return pr_slopeBagno
            Case "BATHPROBEOFFSET"
                Return pr_offsetBagno
            Case "NTCOFFSET"
                Return pr_offsetNTC
            Case "CELLCONSTANT"
                Return pr_costanteCella
            Case "TEMPORARYTEMPERATURE"
                Return pr_temperaturaIntermedia
            Case "WORKINGTEMPERATURE"
                Return pr_temperaturaLavoro
            Case "STANDBYTEMPERATURE"
                Return pr_temperaturaStandBy
            Case "SATURATIONAUTOEXIT"
                Return pr_autoUscitaSaturazione
            Case "FREEZERON"
                Return pr_compressoreFrigoON
            Case "BATHSPEED"
                Return pr_bathspeed
            Case "MCOMEMORIES"
                Return pr_memorieMinicontatto
            Case "MCLDURATION"
                Return pr_durataMCL
            Case "MCLDURATIONEND"
                Return pr_fineDurataMCL
            Case "MCLSTABILITY"
                Return pr_stabilityMCL
            Case "MCLSTABILITYTIME"
                Return pr_stabTimeMCL
            Case "MCLSTABILITYRANGE"
                Return pr_stabRangeMCL
            Case "MCLSTABILITYEND"
                Return pr_stabEndMCL
            Case "MCOSAMPLETIME"
                Return pr_tempoCampionamentoMinicontatto
            Case "MCLSAMPLETIME"
                Return pr_tempoCampionamentoMCL
            Case "SATURATIONBOTTOMTEMPERATURE"
                Return pr_temperaturaInfSaturazione
            Case "SATURATIONTOPTEMPERATURE"
                Return pr_temperaturaSupSaturazione
            Case "SATURATION0FACTOR"
                Return pr_fattore0Saturazione
            Case "SATURATION4FACTOR"
                Return pr_fattore4Saturazione
            Case "SAMPLEPROBEFIRSTCALPOINT"
                Return pr_primoPuntoCalCampione
            Case "SAMPLEPROBESECONDCALPOINT"
                Return pr_secondoPuntoCalCampione
            Case "BATHPROBEFIRSTCALPOINT"
                Return pr_primoPuntoCalBagno
            Case "BATHPROBESECONDCALPOINT"
                Return pr_secondoPuntoCalBagno
            Case "PROBECALIBRATIONOK"
                Return pr_calibrazioneSonda
            Case "EXPORTENABLED"
                Return pr_esportazioneabilitata
            Case "EXPORTTYPE"
                Return pr_exporttype
            Case "SMTPEMAIL"
                Return pr_smtpemail
            Case "SMTPSERVER"
                Return pr_smtpserver
            Case "SMTPLOGIN"
                Return pr_smtplogin
            Case "SMTPPWD"
                Return pr_smtppwd
            Case "SMTPPORT"
                Return pr_smtpport
            Case "SMTPSSL"
                Return pr_smtpssl
            Case "NOTIFYEMAIL"
                Return pr_notifyemail
            Case "EXPORTATTACH"
                Return pr_esportattach
            Case "EXPORTEMAIL1"
                Return pr_esportemail1
            Case "EXPORTEMAIL2"
                Return pr_esportemail2
            Case "EXPORTEMAIL3"
                Return pr_esportemail3
            Case "EXPORTEMAIL4"
                Return pr_esportemail4
            Case "EXPORTEMAIL5"
                Return pr_esportemail5
            Case "CSVENABLED"
                Return pr_csvabilitato
            Case "PROBECALIBRATIONDURATION"
                Return pr_durataCalibrazioneSonda
            Case "PROBECALIBRATIONDATETIME"
                Return pr_dataCalibrazioneSonda
            Case "PROBECALIBRATIONENDTIME"
                Return pr_scadenzaCalibrazioneSonda
            Case "PROBECALIBRATIONTYPE"
                Return pr_tipoCalibrazioneSonda
            Case "PROBECALIBRATIONCELLLIFEPERC"
                Return pr_usuraCellaCalibrazioneSonda
            Case "CELLSERIAL"
                Return pr_matricolaCella
            Case "CELLLIFEPERC"
                ' The usage estimate runs only when a cell serial is present. In VB, a Nothing
                ' string compares as an empty one, so a serial never set also skips it.
                If pr_matricolaCella > "" Then
                    Dim ratio As Integer = 0, dys As Double, tot As Double
                    ' With no cell version yet, the cell is treated as new to this scheme. It gets
                    ' the software version, its MCL probe count restarts at 0, and NEXTCOMMAND is
                    ' set, all on the first read.
                    If pr_versioneCella = "" Then
                        pr_numeroAnalisiMCLSonda = 0
                        ' If the software version is itself empty, the cell version stays empty.
                        ' The branch then runs again on every read, zeroing the MCL probe counter
                        ' each time.
                        pr_versioneCella = pr_versioneSoftware
                        pr_command = "SET&CML"
                        ratio = 1
                    ElseIf VersionAtLeast(pr_versioneCella, "9.2.2.0") Then
                        ratio = 1
                    Else
                        ratio = 2
                    End If
                    ' Elapsed seconds divided by 86400 gives fractional days. For example, 129600
                    ' seconds is 1.5 days and adds 0.75 wear units below. A future insertion time
                    ' gives negative days and lowers the total.
                    dys = DateDiff("s", pr_dataInserimentoCella, Now) / 86400
                    ' Example with ratio 1, 300 MCL, 200 MCO and 100 SAT probe analyses over 100
                    ' days: 300 + 200 + 200 + 50 gives 750 units.
                    tot = ((ratio * pr_numeroAnalisiMCLSonda) + (1 * pr_numeroAnalisiMCOSonda) + (2 * pr_numeroAnalisiSATSonda)) + (dys * 0.5)
                    ' The units are scaled against 1500 to give a percentage. The 750 units above
                    ' become 100 × 750 / 1500 = 50.
                    tot = (100 * tot) / 1500
                    ' Only the top is capped. A total of 3000 units would give 200 and is cut to
                    ' 100, while a negative total passes through unchanged.
                    If tot > 100 Then tot = 100
                    ' CShort rounds half to even, so 187.5 units (12.5 percent) is stored as 12.
                    pr_percentualeUsuraCella = CShort(tot)
                End If
                ' A non-negative life value overrides the estimate just computed, or the stored
                ' value when no serial is set. A life of 70 gives 30 percent.
                If pr_iserieslife >= 0 Then
                    pr_percentualeUsuraCella = 100 - pr_iserieslife
                    ' A life above 100 would give a negative percentage. For example, 130 gives
                    ' -30, which is floored to 0.
                    If pr_percentualeUsuraCella < 0 Then pr_percentualeUsuraCella = 0
                End If
                ' Whichever branch ran, its result is kept in the field, so a later Copy or read
                ' of CELLLIFEPERC starts from this value.
                Return pr_percentualeUsuraCella
            Case "CELLSTARTDATETIME"
                Return pr_dataInserimentoCella
            Case "CELLVERSION"
                Return pr_versioneCella
            Case "NEXTCOMMAND"
                Return pr_command
            Case "CORRECTIONFACTOR"
                Return pr_fattoreCorrezione
            Case "DEVICESATANALYSISNUMBER"
                Return pr_numeroAnalisiSATDevice
            Case "PROBESATANALYSISNUMBER"
                Return pr_numeroAnalisiSATSonda
            Case "DEVICEMCOANALYSISNUMBER"
                Return pr_numeroAnalisiMCODevice
            Case "PROBEMCOANALYSISNUMBER"
                Return pr_numeroAnalisiMCOSonda
            Case "DEVICEMCLANALYSISNUMBER"
                Return pr_numeroAnalisiMCLDevice
            Case "PROBEMCLANALYSISNUMBER"
                Return pr_numeroAnalisiMCLSonda
            Case "SAMPLECALBEFORE"
                Return pr_conduttivitaCalPrima
            Case "SAMPLECALAFTER"
                Return pr_conduttivitaCalDopo
            Case "WINDOWID"
                Return pr_windowid
            Case "OBJECTID"
                Return pr_objectid
            Case "DBSERVER"
                Return pr_dbServer
            Case "DBNAME"
                Return pr_dbName
            Case "MCCTEMPERATURE"
                Return pr_mcctemperature
        End Select
        ' Reached only when no Case matched. A misspelled or unlisted key surfaces as an
        ' ApplicationException naming it, not as Nothing.
        Throw New ApplicationException(DevCommType & "::: GetParameter ::: Parameter Name:" & pParameter)
    End Function

    ''' <summary>
    ''' Compares two dotted version strings part by part as numbers; falls back to text comparison
    ''' when either string is not a valid version.
    ''' </summary>
    Public Shared Function VersionAtLeast(ByVal pVersion As String, ByVal pMin As String) As Boolean
        ' System.Version needs two to four numeric parts. A one-part string such as "9", or one
        ' with text in it, fails to parse and drops to the text comparison.
        Dim vVer As System.Version = Nothing, vMin As System.Version = Nothing
        If System.Version.TryParse(pVersion, vVer) AndAlso System.Version.TryParse(pMin, vMin) Then Return vVer >= vMin
        Return pVersion >= pMin
    End Function

    ''' <summary>
    ''' Copy relies on this list to decide which keys to read from a source. A new key therefore has
    ''' to be added here, in GetParameter, in SetParameter, in Copy and, if it needs a default, in
    ''' the constructor.
    ''' </summary>
    Public Function IsParameter(ByVal pParameter As String) As Boolean Implements daStdDataCommInterface.IsParameter
        Dim mParameterFound As Boolean = True
        Select Case pParameter
            Case "TXERRORS",
                "DEVICETX",
                "UPGRADEPROGRESS",
                "HISTRYID",
                "APPPATH",
                "UPLOADPATH",
                "DOWNLOADPATH",
                "MAGICENABLED",
                "TESTMODE",
                "ISTCUPENABLED",
                "ISTCWAITINGTIME",
                "ISTCUPTEMP",
                "ISTCDOWNTEMP",
                "CLARISTARENABLED",
                "MCLWITHFC",
                "MCLWITHAUTOSCALE",
                "DISPENSERENABLED",
                "BEKERCLOSED",
                "DEVICENAME",
                "NETINFO",
                "DEVICETOP",
                "DEVICELEFT",
                "CORRECTIONFACTORMIN",
                "CORRECTIONFACTORMAX",
                "SIMSTABILAB",
                "BEEPCOUNT",
                "MCOEXPMODE",
                "MCLEXPMODE",
                "MCCEXPMODE",
                "ISTEXPMODE",
                "FSTEXPMODE",
                "SATEXPMODE",
                "SATDIFLIMIT",
                "SERIAL",
                "CREATINGMONTH",
                "CREATINGYEAR",
                "COLOR",
                "ISERIESVER",
                "ISERIESLIFE",
                "SWVERSION",
                "VERSION",
                "REVISION",
                "DEVICETYPE",
                "DEVICEMODEL",
                "SAMPLEPROBEBIAS",
                "SAMPLEPROBESLOPE",
                "SAMPLEPROBEOFFSET",
                "BATHPROBEBIAS",
                "BATHPROBESLOPE",
                "BATHPROBEOFFSET",
                "BATHSPEED",
                "NTCOFFSET",
                "CELLCONSTANT",
                "TEMPORARYTEMPERATURE",
                "WORKINGTEMPERATURE",
                "STANDBYTEMPERATURE",
                "SATURATIONAUTOEXIT",
                "FREEZERON",
                "MCLDURATION",
                "MCLDURATIONEND",
                "MCLSTABILITY",
                "MCLSTABILITYTIME",
                "MCLSTABILITYRANGE",
                "MCLSTABILITYEND",
                "MCLSAMPLETIME",
                "MCOMEMORIES",
                "MCOSAMPLETIME",
                "SATURATIONBOTTOMTEMPERATURE",
                "SATURATIONTOPTEMPERATURE",
                "SATURATION0FACTOR",
                "SATURATION4FACTOR",
                "SAMPLEPROBEFIRSTCALPOINT",
                "SAMPLEPROBESECONDCALPOINT",
                "BATHPROBEFIRSTCALPOINT",
                "BATHPROBESECONDCALPOINT",
                "PROBECALIBRATIONOK",
                "EXPORTENABLED",
                "EXPORTTYPE",
                "SMTPEMAIL",
                "SMTPSERVER",
                "SMTPLOGIN",
                "SMTPPWD",
                "SMTPPORT",
                "SMTPSSL",
                "NOTIFYEMAIL",
                "EXPORTATTACH",
                "EXPORTEMAIL1",
                "EXPORTEMAIL2",
                "EXPORTEMAIL3",
                "EXPORTEMAIL4",
                "EXPORTEMAIL5",
                "CSVENABLED",
                "PROBECALIBRATIONDURATION",
                "PROBECALIBRATIONDATETIME",
                "PROBECALIBRATIONENDTIME",
                "PROBECALIBRATIONTYPE",
                "PROBECALIBRATIONCELLLIFEPERC",
                "CELLSERIAL",
                "CELLLIFEPERC",
                "CELLSTARTDATETIME",
                "CELLVERSION",
                "NEXTCOMMAND",
                "CORRECTIONFACTOR",
                "DEVICESATANALYSISNUMBER",
                "PROBESATANALYSISNUMBER",
                "DEVICEMCOANALYSISNUMBER",
                "PROBEMCOANALYSISNUMBER",
                "DEVICEMCLANALYSISNUMBER",
                "PROBEMCLANALYSISNUMBER",
                "SAMPLECALBEFORE",
                "SAMPLECALAFTER",
                "WINDOWID",
                "OBJECTID",
                "DBNAME",
                "DBSERVER",
                "MCCTEMPERATURE"
            ' Any string outside the list, including a different letter case or stray spaces,
            ' reports False.
            Case Else
                mParameterFound = False
        End Select
        Return mParameterFound
    End Function

    ''' <summary>
    ''' Returns a fresh record holding only the constructor defaults, not a copy of this one. A
    ''' caller that wants a duplicate calls Copy on the new record next.
    ''' </summary>
    Public Function NewDataComm() As daStdDataCommInterface Implements daStdDataCommInterface.NewDataComm
        Return New daDAQConfiguration
    End Function

    ''' <summary>
    ''' Stores pData in the field for the key. The implicit conversion to the field's type can
    ''' throw, and that error is wrapped below together with the key and the data.
    ''' </summary>
    Public Sub SetParameter(ByVal pParameter As String, ByVal pData As Object, pTxRequest As Boolean) Implements daStdDataCommInterface.SetParameter
        Dim mParameterFound As Boolean = True
        Try
            ' Apart from CELLSERIAL, each case is a single assignment, so setting one key never
            ' changes another field.
            Select Case pParameter
                Case "TXERRORS"
                    pr_txErrors = pData
                Case "DEVICETX"
                    pr_txOk = pData
                Case "UPGRADEPROGRESS"
                    pr_upgradeprogress = pData
                Case "HISTRYID"
                    pr_histryId = pData
                Case "APPPATH"
                    pr_applicationPath = pData
                Case "UPLOADPATH"
                    pr_uploadPath = pData
                Case "DOWNLOADPATH"
                    pr_downloadPath = pData
                Case "MAGICENABLED"
                    pr_magicEnabled = pData
                Case "TESTMODE"
                    pr_testmode = pData
                Case "ISTCUPENABLED"
                    pr_istcupenabled = pData
                Case "ISTCWAITINGTIME"
                    pr_istcwaitingtime = pData
                Case "ISTCUPTEMP"
                    pr_istcuptemp = pData
                Case "ISTCDOWNTEMP"
                    pr_istcdowntemp = pData
                Case "CLARISTARENABLED"
                    pr_claristarEnabled = pData
                Case "MCLWITHFC"
                    pr_mclFC = pData
                Case "MCLWITHAUTOSCALE"
                    pr_mclAutoScale = pData
                Case "DISPENSERENABLED"
                    pr_dosatore = pData
                Case "BEKERCLOSED"
                    pr_chiusurabeker = pData
                Case "DEVICENAME"
                    pr_nomestrumento = pData
                Case "NETINFO"
                    pr_netinfo = pData
                Case "DEVICETOP"
                    pr_topFinestra = pData
                Case "DEVICELEFT"
                    pr_leftFinestra = pData
                Case "CORRECTIONFACTORMIN"
                    pr_fattoreCorrezioneMin = pData
                Case "CORRECTIONFACTORMAX"
                    pr_fattoreCorrezioneMax = pData
                Case "SIMSTABILAB"
                    pr_simstabilab = pData
                Case "BEEPCOUNT"
                    pr_beepcount = pData
                Case "MCOEXPMODE"
                    pr_mcoexpmode = pData
                Case "MCLEXPMODE"
                    pr_mclexpmode = pData
                Case "MCCEXPMODE"
                    pr_mccexpmode = pData
                Case "ISTEXPMODE"
                    pr_istexpmode = pData
                Case "FSTEXPMODE"
                    pr_fstexpmode = pData
                Case "SATEXPMODE"
                    pr_satexpmode = pData
                Case "SATDIFLIMIT"
                    pr_differenzaconduttivita = pData
                Case "SERIAL"
                    pr_matricola = pData
                Case "CREATINGMONTH"
                    pr_meseCostruzione = pData
                Case "CREATINGYEAR"
                    pr_annoCostruzione = pData
                Case "COLOR"
                    pr_color = pData
                Case "ISERIESVER"
                    pr_iseriesver = pData
                Case "ISERIESLIFE"
                    pr_iserieslife = pData
                Case "SWVERSION"
                    pr_versioneSoftware = pData
                Case "VERSION"
                    pr_versioneFirmware = pData
                Case "REVISION"
                    pr_revisioneFirmware = pData
                Case "DEVICEMODEL"
                    pr_modelloStrumento = pData
                Case "DEVICETYPE"
                    pr_tipoStrumento = pData
                Case "SAMPLEPROBEBIAS"
                    pr_biasCampione = pData
                Case "SAMPLEPROBESLOPE"
                    pr_slopeCampione = pData
                Case "SAMPLEPROBEOFFSET"
                    pr_offsetCampione = pData
                Case "BATHPROBEBIAS"
                    pr_biasBagno = pData
                Case "BATHPROBESLOPE"
                    pr_slopeBagno = pData
                Case "BATHPROBEOFFSET"
                    pr_offsetBagno = pData
                Case "NTCOFFSET"
                    pr_offsetNTC = pData
                Case "CELLCONSTANT"
                    pr_costanteCella = pData
                Case "TEMPORARYTEMPERATURE"
                    pr_temperaturaIntermedia = pData
                Case "WORKINGTEMPERATURE"
                    pr_temperaturaLavoro = pData
                Case "STANDBYTEMPERATURE"
                    pr_temperaturaStandBy = pData
                Case "SATURATIONAUTOEXIT"
                    pr_autoUscitaSaturazione = pData
                Case "FREEZERON"
                    pr_compressoreFrigoON = pData
                Case "BATHSPEED"
                    pr_bathspeed = pData
                Case "MCOMEMORIES"
                    pr_memorieMinicontatto = pData
                Case "MCOSAMPLETIME"
                    pr_tempoCampionamentoMinicontatto = pData
                Case "CSVENABLED"
                    pr_csvabilitato = pData
                Case "MCLDURATION"
                    pr_durataMCL = pData
                Case "MCLDURATIONEND"
                    pr_fineDurataMCL = pData
                Case "MCLSTABILITY"
                    pr_stabilityMCL = pData
                Case "MCLSTABILITYTIME"
                    pr_stabTimeMCL = pData
                Case "MCLSTABILITYRANGE"
                    pr_stabRangeMCL = pData
                Case "MCLSTABILITYEND"
                    pr_stabEndMCL = pData
                Case "MCLSAMPLETIME"
                    pr_tempoCampionamentoMCL = pData
                Case "SATURATIONBOTTOMTEMPERATURE"
                    pr_temperaturaInfSaturazione = pData
                Case "SATURATIONTOPTEMPERATURE"
                    pr_temperaturaSupSaturazione = pData
                Case "SATURATION0FACTOR"
                    pr_fattore0Saturazione = pData
                Case "SATURATION4FACTOR"
                    pr_fattore4Saturazione = pData
                Case "SAMPLEPROBEFIRSTCALPOINT"
                    pr_primoPuntoCalCampione = pData
                Case "SAMPLEPROBESECONDCALPOINT"
                    pr_secondoPuntoCalCampione = pData
                Case "BATHPROBEFIRSTCALPOINT"
                    pr_primoPuntoCalBagno = pData
                Case "BATHPROBESECONDCALPOINT"
                    pr_secondoPuntoCalBagno = pData
                Case "PROBECALIBRATIONOK"
                    pr_calibrazioneSonda = pData
                Case "EXPORTENABLED"
                    pr_esportazioneabilitata = pData
                Case "EXPORTTYPE"
                    pr_exporttype = pData
                Case "SMTPEMAIL"
                    pr_smtpemail = pData
                Case "SMTPSERVER"
                    pr_smtpserver = pData
                Case "SMTPLOGIN"
                    pr_smtplogin = pData
                Case "SMTPPWD"
                    pr_smtppwd = pData
                Case "SMTPPORT"
                    pr_smtpport = pData
                Case "SMTPSSL"
                    pr_smtpssl = pData
                Case "NOTIFYEMAIL"
                    pr_notifyemail = pData
                Case "EXPORTATTACH"
                    pr_esportattach = pData
                Case "EXPORTEMAIL1"
                    pr_esportemail1 = pData
                Case "EXPORTEMAIL2"
                    pr_esportemail2 = pData
                Case "EXPORTEMAIL3"
                    pr_esportemail3 = pData
                Case "EXPORTEMAIL4"
                    pr_esportemail4 = pData
                Case "EXPORTEMAIL5"
                    pr_esportemail5 = pData
                Case "PROBECALIBRATIONDURATION"
                    pr_durataCalibrazioneSonda = pData
                Case "PROBECALIBRATIONDATETIME"
                    pr_dataCalibrazioneSonda = pData
                Case "PROBECALIBRATIONENDTIME"
                    pr_scadenzaCalibrazioneSonda = pData
                Case "PROBECALIBRATIONTYPE"
                    pr_tipoCalibrazioneSonda = pData
                Case "PROBECALIBRATIONCELLLIFEPERC"
                    pr_usuraCellaCalibrazioneSonda = pData
                Case "CELLSERIAL"
                    ' A swap means the new serial differs from a non-empty current one. Going from
                    ' "A" to "B" resets the three probe counters, the calibration flag and both
                    ' calibration dates. Going from "" to "A", or from "A" to "A", resets nothing.
                    ' Device counters, cell version and insertion time are not touched, so a
                    ' caller swapping cells sets those separately.
                    If pData <> pr_matricolaCella AndAlso pr_matricolaCella > "" Then 'Swap di cella
                        pr_numeroAnalisiMCOSonda = 0
                        pr_numeroAnalisiSATSonda = 0
                        pr_numeroAnalisiMCLSonda = 0
                        pr_calibrazioneSonda = False
                        pr_dataCalibrazioneSonda = Nothing
                        pr_scadenzaCalibrazioneSonda = Nothing
                    End If
                    ' The new serial is stored after the reset, so the comparison above always
                    ' sees the previous value.
                    pr_matricolaCella = pData
                Case "CELLLIFEPERC"
                    ' A value stored here survives only while no cell serial is set and
                    ' pr_iserieslife is negative. Otherwise the next CELLLIFEPERC read replaces
                    ' it.
                    pr_percentualeUsuraCella = pData
                Case "CELLSTARTDATETIME"
                    pr_dataInserimentoCella = pData
                Case "CELLVERSION"
                    pr_versioneCella = pData
                Case "NEXTCOMMAND"
                    pr_command = pData
                Case "CORRECTIONFACTOR"
                    pr_fattoreCorrezione = pData
                Case "DEVICESATANALYSISNUMBER"
                    pr_numeroAnalisiSATDevice = pData
                Case "PROBESATANALYSISNUMBER"
                    pr_numeroAnalisiSATSonda = pData
                Case "DEVICEMCOANALYSISNUMBER"
                    pr_numeroAnalisiMCODevice = pData
                Case "PROBEMCOANALYSISNUMBER"
                    pr_numeroAnalisiMCOSonda = pData
                Case "DEVICEMCLANALYSISNUMBER"
                    pr_numeroAnalisiMCLDevice = pData
                Case "PROBEMCLANALYSISNUMBER"
                    pr_numeroAnalisiMCLSonda = pData
                Case "SAMPLECALBEFORE"
                    pr_conduttivitaCalPrima = pData
                Case "SAMPLECALAFTER"
                    pr_conduttivitaCalDopo = pData
                Case "WINDOWID"
                    pr_windowid = pData
                Case "OBJECTID"
                    pr_objectid = pData
                Case "DBSERVER"
                    pr_dbServer = pData
                Case "DBNAME"
                    pr_dbName = pData
                Case "MCCTEMPERATURE"
                    pr_mcctemperature = pData
                ' An unknown key is only flagged here. The exception is raised after the Try block
                ' so that the Catch does not wrap it a second time.
                Case Else
                    mParameterFound = False
            End Select
        Catch exc As Exception
            Dim vDataString As String
            ' The data is turned into text only for the message. An object that cannot convert to
            ' String shows as "[Object]", so this Catch never throws a second error.
            Try : vDataString = pData : Catch : vDataString = "[Object]" : End Try
            Throw New ApplicationException(DevCommType & "::: SetParameter ::: Parameter Name:" & pParameter & " - Data: " & vDataString, exc)
        End Try
        ' Raised outside the Try, so an unknown key produces a plain ApplicationException with no
        ' inner exception. That is how it differs from a conversion failure.
        If Not mParameterFound Then
            Throw New ApplicationException(DevCommType & "::: SetParameter ::: Parameter Name:" & pParameter)
        End If

    End Sub
#End Region


#Region " Constructors "
    ''' <summary>
    ''' Sets the starting value of most fields. Strings start empty, counters at 0, and values not
    ''' yet measured at CO_INVALID. Fields left out here keep the .NET defaults: Nothing for
    ''' strings, 0 for numbers, False for Booleans.
    ''' </summary>
    Public Sub New()
        pr_txOk = 0
        pr_histryId = 0
        pr_applicationPath = ""
        pr_upgradeprogress = 0
        pr_matricola = ""
        pr_color = ""
        pr_iseriesver = ""
        ' Set to -1 so that the life override in GetParameter("CELLLIFEPERC") stays off until a
        ' non-negative value arrives.
        pr_iserieslife = -1
        pr_meseCostruzione = 0
        pr_annoCostruzione = 0
        pr_versioneSoftware = ""
        pr_versioneFirmware = 0
        pr_revisioneFirmware = 0
        pr_tipoStrumento = ""
        pr_modelloStrumento = ""
        pr_netinfo = ""
        pr_dosatore = False
        pr_chiusurabeker = False
        pr_biasCampione = 0
        pr_slopeCampione = 0
        pr_offsetCampione = 0
        pr_biasBagno = 0
        pr_slopeBagno = 0
        pr_offsetBagno = 0
        pr_offsetNTC = 0
        ' The cell constant and the three working temperatures start at the marker, not at 0,
        ' because 0 could pass for a real reading.
        pr_costanteCella = CO_INVALID
        pr_temperaturaLavoro = CO_INVALID
        pr_temperaturaStandBy = CO_INVALID
        pr_temperaturaIntermedia = CO_INVALID
        pr_autoUscitaSaturazione = False
        pr_compressoreFrigoON = False
        pr_bathspeed = 0
        pr_memorieMinicontatto = 0
        pr_tempoCampionamentoMinicontatto = 0
        ' The product evaluates to 14400, and the stability time below to 300.
        pr_durataMCL = 60 * 60 * 4
        pr_stabTimeMCL = 60 * 5
        pr_stabRangeMCL = 5
        pr_stabEndMCL = 0
        pr_stabilityMCL = False
        pr_tempoCampionamentoMCL = 5
        pr_temperaturaInfSaturazione = CO_INVALID
        pr_temperaturaSupSaturazione = CO_INVALID
        pr_fattore0Saturazione = 0
        pr_fattore4Saturazione = 0
        pr_primoPuntoCalCampione = CO_INVALID
        pr_secondoPuntoCalCampione = CO_INVALID
        pr_primoPuntoCalBagno = CO_INVALID
        pr_secondoPuntoCalBagno = CO_INVALID
        pr_calibrazioneSonda = False
        pr_fattoreCorrezione = CO_INVALID
        pr_differenzaconduttivita = 0
        pr_esportazioneabilitata = False
        pr_exporttype = ""
        pr_smtpemail = ""
        pr_smtpserver = ""
        pr_smtplogin = ""
        pr_smtppwd = ""
        pr_smtpport = 25
        pr_smtpssl = False
        pr_notifyemail = ""
        pr_esportattach = False
        pr_esportemail1 = ""
        pr_esportemail2 = ""
        pr_esportemail3 = ""
        pr_esportemail4 = ""
        pr_esportemail5 = ""
        pr_csvabilitato = False
        ' The calibration duration defaults to 14, while the calibration dates stay at the Date
        ' default until they are set.
        pr_durataCalibrazioneSonda = 14
        pr_dataCalibrazioneSonda = Nothing
        pr_scadenzaCalibrazioneSonda = Nothing
        pr_tipoCalibrazioneSonda = ""
        pr_usuraCellaCalibrazioneSonda = 0
        ' With an empty serial and an empty cell version, the first CELLLIFEPERC read skips the
        ' estimate entirely. It returns 0 unless pr_iserieslife has been set.
        pr_matricolaCella = ""
        pr_percentualeUsuraCella = 0
        pr_dataInserimentoCella = Nothing
        pr_versioneCella = ""
        pr_numeroAnalisiMCLDevice = 0
        pr_numeroAnalisiMCLSonda = 0
        pr_numeroAnalisiMCODevice = 0
        pr_numeroAnalisiMCOSonda = 0
        pr_numeroAnalisiSATDevice = 0
        pr_numeroAnalisiSATSonda = 0
        pr_conduttivitaCalPrima = 0
        pr_conduttivitaCalDopo = 0
        pr_windowid = 0
        pr_objectid = 0
        ' The server starts as a file name and the database name as an empty string. Callers that
        ' need a real server must set DBSERVER.
        pr_dbServer = "daq.mdb"
        pr_dbName = ""
        pr_magicEnabled = False
        pr_testmode = ""

        pr_istcupenabled = False
        ' The ISTC defaults are a waiting time of 30, an up temperature of 30 and a down
        ' temperature of -4, with the feature disabled.
        pr_istcwaitingtime = 30
        pr_istcuptemp = 30
        pr_istcdowntemp = -4
        pr_claristarEnabled = False

        ' The MCC temperature starts at 30, StabiLab simulation is off, and the beep count is 3.
        pr_mcctemperature = 30
        pr_simstabilab = False
        pr_beepcount = 3

    End Sub
#End Region

End Class
End Namespace
