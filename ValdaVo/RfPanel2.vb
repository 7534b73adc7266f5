' Declares the shared state of a partial form class built on Telerik's RadForm: public events for
' subscribers, two integer constants and private fields covering network connection details,
' preset, wait, repeat and edit analysis parameters, temperature calibration and certification
' readings, background threads and resize helpers. The declarations set no initial values, so each
' field starts at its type's default until code elsewhere in the class assigns it.
Imports TeltaVan
Imports TeltaVan.Devices
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Devices.Data
Imports DA.SE.MCL

Imports DA.Data
Imports DA.Data.DBEngine
Imports TeltaVan.Utilities

Imports DA.GraphicControls
Imports Telerik.WinControls.Data

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

    Private components As System.ComponentModel.IContainer

#Region " EVENTS "

    ''' <summary>
    ''' Each event's parameters come from its delegate type, which is declared outside this class;
    ''' raising an event with no handlers attached does nothing.
    ''' </summary>
    Public Event OnShowed As OnShowedEventHandler

    Public Event OnTestData As OnTestDataEventHandler
    Public Event OnOFF As OnOFFEventHandler
    Public Event OnON As OnONEventHandler

    Public Event OnDeviceMove As OnDeviceMoveEventHandler

    Public Event OnEmail As OnEmailEventHandler

#End Region

#Region " COSTANTS "


    ''' <summary>
    ''' A constant expression folded at compile time, so its value is 3600.
    ''' </summary>
    Private Const CO_MCL_STOP_WAIT As Integer = (60 * 60)

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' Decimal fields, like this one, start at 0 and keep exact decimal digits, so derived
    ''' temperatures avoid binary floating-point rounding.
    ''' </summary>
    Private pr_workTempOriginal As Decimal

    ''' <summary>
    ''' A Short caps this counter at 32767; incrementing past that raises an OverflowException when
    ''' overflow checking is on.
    ''' </summary>
    Private pr_sentEmails As Short
    Private pr_endAnalysisSentEmails As Boolean
    Private pr_satdowncounter As Integer
    ''' <summary>
    ''' An unassigned DateTime field holds DateTime.MinValue, so elapsed-time arithmetic against it
    ''' gives a very large span.
    ''' </summary>
    Private pr_startFCOCounter As DateTime
    Private pr_deviceStatusStepOld As String
    Private pr_controlPanelTop As Integer
    Private pr_controlPanelLeft As Integer
    Private pr_controlPanelWidth As Integer
    Private pr_controlPanelHeight As Integer
    Private pr_ip As String

    Private pr_title As String
    Private pr_deviceName As String
    Private pr_deviceTop As Decimal
    Private pr_deviceLeft As Decimal
    Private pr_deviceModel As String

    Private pr_password As String

    ''' <summary>
    ''' The preset values are kept as strings even when they hold times, counts or durations, so
    ''' numeric use needs an explicit conversion that can fail on empty or malformed text.
    ''' </summary>
    Private pr_presetCounter As Integer
    Private pr_preset As Boolean
    Private pr_presetAnalysisType As String
    Private pr_presetProjectCode As String
    Private pr_presetSubProject As String
    Private pr_presetSampleType As String
    Private pr_presetSample As String
    Private pr_presetSampleTime As String
    Private pr_presetSampleMemories As String
    Private pr_presetSampleMclDuration As String

    ''' <summary>
    ''' Like the preset group, the repeat data is held in six independent string slots; Nothing is
    ''' their starting value.
    ''' </summary>
    Private pr_repeatAnalysis As Integer
    Private pr_repeatType As String
    Private pr_repeatData1 As String
    Private pr_repeatData2 As String
    Private pr_repeatData3 As String
    Private pr_repeatData4 As String
    Private pr_repeatData5 As String
    Private pr_repeatData6 As String

    Private pr_probePosition As String

    Private pr_tipId As Integer

    ''' <summary>
    ''' The wait fields mirror the preset fields' string layout, with IPT added and separate MCO and
    ''' MCL entries.
    ''' </summary>
    Private pr_waitStart As Boolean
    Private pr_waitAnalysisType As String
    Private pr_waitProjectCode As String
    Private pr_waitSubProject As String
    Private pr_waitSampleType As String
    Private pr_waitSample As String
    Private pr_waitIPT As String
    Private pr_waitMCOSampleTime As String
    Private pr_waitMCOSampleMemories As String
    Private pr_waitMCLDuration As String

    Private pr_mccFC As Decimal
    Private pr_fstFC As Decimal
    Private pr_mclFC As Decimal
    Private pr_lastMCLCount As Integer

    Private pr_stepStatus2Old As String

    Private pr_isokeydata As String

    Private pr_temperatureCalibrationKeySaved As Boolean
    Private pr_temperatureCalibrationDBSaved As Boolean

    Private pr_temperatureCertificationError As String
    Private pr_temperatureCertificationPointDBSavingError As Boolean
    Private pr_temperatureCertificationPointKeySavingError As Boolean
    Private pr_endTempCalDBPath As String
    Private pr_endTempCalISOKeyFolder As String

    Private pr_primaryManual As Boolean
    Private pr_primaryCertificationFile As String
    Private pr_primaryCertificationMessage As String

    ''' <summary>
    ''' These DateTime and Decimal pairs hold first-point and second-point values for the primary,
    ''' sample and bath readings; each starts at DateTime.MinValue or 0.
    ''' </summary>
    Private pr_primaryFirstPointStart As DateTime
    Private pr_primarySecondPointStart As DateTime
    Private pr_primaryFirstPointRead As Decimal
    Private pr_primarySecondPointRead As Decimal
    Private pr_sampleFirstPointRead As Decimal
    Private pr_sampleSecondPointRead As Decimal
    Private pr_bathFirstPointRead As Decimal
    Private pr_bathSecondPointRead As Decimal

    Private pr_timeFirstPoint As DateTime
    Private pr_timeSecondPoint As DateTime
    Private pr_primarySecondPointEnd As DateTime

    Private pr_primaryJoinPointRetry As Boolean
    Private pr_primaryJoinPointStart As DateTime
    Private pr_primaryJoinPointRead As Decimal

    Private pr_primaryMeasureJoinPointStart As DateTime
    Private pr_primaryMeasureJoinPointRead As Decimal

    ''' <summary>
    ''' Array fields start as Nothing rather than empty arrays, so reading Length or indexing them
    ''' before assignment throws a NullReferenceException.
    ''' </summary>
    Private pr_dataTempCalSource() As String
    Private pr_dataTempCalUpdate() As String
    Private pr_dataTempCalFile As String
    Private pr_dataTempCalDrive As String
    Private pr_dataTempCalAttached() As String
    Private pr_dataTempCalCertFile As String
    Private pr_dataTempCalCustomer As String
    Private pr_dataTempCalAddress As String
    Private pr_dataTempCalTechnician As String
    Private pr_dataTempCalRoomTemperature As Decimal

    Private pr_fileUploading As String

    Private pr_tempLicenseId As Integer

    Private pr_note As String

    Private pr_dbFunc As daDAQDBSFunctions
    ''' <summary>
    ''' DataTable fields such as this one, pr_dtSamplesSat, pr_dtSamples and pr_certificati are
    ''' Nothing until a table is assigned.
    ''' </summary>
    Private pr_resultdt As DataTable

    Private pr_adminUser As RabInfo.AdminUser

    Private pr_idle As Boolean
    Private pr_closing As Boolean

    Private pr_sended As Boolean

    Private pr_acceptStateMod As Boolean

    Private pr_pwdPass As Boolean
    Private pr_pwdCPass As Boolean

    Private pr_setting As Boolean

    Private pr_setGraphic As Boolean

    Private pr_mclendshowed As Boolean

    Private pr_deviceTest As Boolean
    ''' <summary>
    ''' The socket reference is Nothing until one is created, and a Socket holds an operating-system
    ''' handle until it is closed or disposed.
    ''' </summary>
    Private pr_testSocket As System.Net.Sockets.Socket
    Private pr_dataToSend As String
    Private pr_connectionFails As Integer
    Private pr_connectionWaiting As Boolean

    Private pr_panelMAC As String
    Private pr_panelIp As String
    Private pr_panelName As String
    Private pr_panelTrace As Integer
    Private pr_panelAutomaticStart As Boolean
    Private pr_panelAutomaticStartErrors As Short

    Private pr_lastDeviceIp As String
    Private pr_lastName As String
    Private pr_lastTop As Decimal
    Private pr_lastLeft As Decimal
    Private pr_lastTraceLevel As Integer

    Private pr_closeOnError As Boolean

    Private pr_deviceCommRunning As Boolean

    ''' <summary>
    ''' The value 120 is fixed at compile time and cannot be changed at run time.
    ''' </summary>
    Private Const CO_MAX_RX_STATUS As Integer = 120

    ''' <summary>
    ''' Holds a Thread reference, Nothing until assigned; a Thread that has finished cannot be
    ''' started again.
    ''' </summary>
    Private pr_checkRxStatusThread As System.Threading.Thread

    Private pr_startMeasureSat As Decimal
    Private pr_dtSamplesSat As DataTable
    Private pr_anaId As Integer

    Private pr_lastMeasureTime As DateTime
    Private pr_startMeasure As Decimal
    Private pr_sampleTime As Integer
    Private pr_dtSamples As DataTable

    Private pr_sampleCode As String
    Private pr_tipoAnalisi As String
    Private pr_tipoCampione As String

    Private pr_sampleTypeId As Integer

    Private pr_waittime As Short

    Private pr_lastManualValueTime As DateTime

    ''' <summary>
    ''' Starts as Nothing, so code reading it must handle the case where no item has been recorded
    ''' yet.
    ''' </summary>
    Private pr_lastclickitem As ListViewItem
    Private pr_lastclickservice As Boolean

    Private pr_certificati As DataTable

    Private pr_emailIndex As Short

    Private pr_startVisible As Boolean

    Private pr_editSampleType As String
    Private pr_editMCOSampleTime As String
    Private pr_editMCOSampleMemories As String
    Private pr_editMCO As Boolean
    Private pr_editMCLDuration As String
    Private pr_editMCL As Boolean

    Private pr_primaryshared As Boolean
    Private pr_tempCertificationCompleteStep As Short

    Private pr_checkservice As Short
    ''' <summary>
    ''' A second, separate thread reference; like pr_checkRxStatusThread it starts as Nothing.
    ''' </summary>
    Private pr_checkServiceThread As System.Threading.Thread



    Private pr_resize As daResize
    Private pr_resizeGraphic As daResize
    Private pr_resizeParameters As daResize
    Private pr_resizeSettings As daResize

    ''' <summary>
    ''' FormWindowState fields default to Normal, the enumeration's zero value.
    ''' </summary>
    Private pr_winstatestart As FormWindowState
    Private pr_lastWindowsState As FormWindowState

    ''' <summary>
    ''' Ten Short fields with names kept as declared; each starts at 0 and holds values from -32768
    ''' to 32767.
    ''' </summary>
    Private pr_MENO_4_20 As Short
    Private pr_MENO_4_32 As Short
    Private pr_MENO_4_44 As Short
    Private pr_0_24 As Short
    Private pr_0_36 As Short
    Private pr_0_48 As Short
    Private pr_2_26 As Short
    Private pr_2_38 As Short
    Private pr_4_28 As Short
    Private pr_4_40 As Short

    ''' <summary>
    ''' Two Decimal values, both 0 until assigned.
    ''' </summary>
    Private pr_2_workingtemp As Decimal
    Private pr_4_workingtemp As Decimal

#End Region

End Class
