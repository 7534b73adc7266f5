' Declares the state of a Telerik RadForm panel: its designer component container, a few
' WithEvents child controls, the events it exposes, two constants, and a large set of private
' fields. All of these fields start at their .NET defaults: Nothing for strings, arrays, tables
' and threads, False for flags, zero for numbers, and Date.MinValue for dates. No method is
' declared here, so any order of use comes from the code that reads and writes these members. The
' DesignerGenerated attribute marks the class for the Windows Forms designer.
Imports System.Management
Imports Telerik.ReportViewer.WinForms
Imports Telerik.Reporting
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.ComponentModel
Imports System.Data
Imports System.Runtime.Remoting
Imports System.Security
Imports System.Security.Principal
Imports System.Threading
Imports System.Xml.XPath
Imports DA.Controls
Imports TeltaVan
Imports TeltaVan.Utilities
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Devices.Data
Imports DA.Devices.Controls

Imports DA.blCheckSTAB
Imports DA.blLaboratoryManagement

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses subscribe to these controls, and assigning a
    ''' new instance to the field moves those handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents daqWTC_Complete As DA.Devices.Controls.ucDAQWTC6_Complete
    Friend WithEvents daqPopUpValue As DA.Devices.Controls.ucValue
    Friend WithEvents rlDeviceColor As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rcbStabilabSimulation As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rlStabilab As Telerik.WinControls.UI.RadLabel

    ''' <summary>
    ''' Only RfPanel itself can raise these events, because Visual Basic limits RaiseEvent to the
    ''' declaring class. The Protected Friend access controls who may add handlers: code in the same
    ''' assembly or in derived classes.
    ''' </summary>
    Protected Friend Event OnShowed As OnShowedEventHandler
    Protected Friend Event OnTestData As OnTestDataEventHandler
    Protected Friend Event OnOFF As OnOFFEventHandler
    Protected Friend Event OnON As OnONEventHandler
    Protected Friend Event OnDeviceMove As OnDeviceMoveEventHandler
    ''' <summary>
    ''' Unlike the events above, this one is Public, so any caller holding the form can subscribe to
    ''' it.
    ''' </summary>
    Public Event OnEmail As OnEmailEventHandler

    ''' <summary>
    ''' The compiler inlines this constant as 3600 at every use. Changing it needs a rebuild of this
    ''' assembly only, and the unit is not stated here.
    ''' </summary>
    Private Const CO_MCL_STOP_WAIT As Integer = 3600

    ''' <summary>
    ''' Decimal keeps temperature values free of binary floating-point rounding when they are
    ''' compared or restored.
    ''' </summary>
    Private pr_workTempOriginal As Decimal      'TEmperatura di Lavoro originale
    Private pr_endAnalysisSentEmails As Boolean 'true se ho già mandato le mail di fine analisi
    ''' <summary>
    ''' Visual Basic checks integer overflow by default, so incrementing this Short past 32767
    ''' throws OverflowException rather than wrapping.
    ''' </summary>
    Private pr_sentEmails As Short              'Numero di email Inviate
    Private pr_satdowncounter As Integer        'Counter che viene usato per riprovare ad abbassare la saturazione
    ''' <summary>
    ''' This Date field reads as Date.MinValue until it is assigned, so any elapsed-time arithmetic
    ''' based on it is meaningless before that point.
    ''' </summary>
    Private pr_startFCOCounter As Date
    Private pr_deviceStatusStepOld As String

    ''' <summary>
    ''' These four integers hold a position and size, and all are zero until set.
    ''' </summary>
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
    Private pr_presetCounter As Integer
    ''' <summary>
    ''' The Boolean flag and the pr_preset strings after it start as False and Nothing. Code reading
    ''' the strings must allow for Nothing as well as for any other value.
    ''' </summary>
    Private pr_preset As Boolean
    Private pr_presetAnalysisType As String
    Private pr_presetProjectCode As String
    Private pr_presetSubProject As String
    Private pr_presetSampleType As String
    Private pr_presetSample As String
    Private pr_presetSampleTime As String
    Private pr_presetSampleMemories As String
    Private pr_presetSampleMclDuration As String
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
    ''' This group mirrors the preset and edit groups field for field, with one wait flag and the
    ''' strings that go with it.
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

    ''' <summary>
    ''' The three Decimal values and the last count start at zero.
    ''' </summary>
    Private pr_mccFC As Decimal
    Private pr_fstFC As Decimal
    Private pr_mclFC As Decimal
    Private pr_lastMCLCount As Integer
    Private pr_stepStatus2Old As String

    Private pr_temperatureCalibrationKeySaved As Boolean
    Private pr_temperatureCalibrationDBSaved As Boolean
    Private pr_temperatureCertificationError As String
    Private pr_temperatureCertificationPointDBSavingError As Boolean
    Private pr_temperatureCertificationPointKeySavingError As Boolean
    Private pr_endTempCalDBPath As String
    Private pr_endTempCalISOKeyFolder As String
    Private pr_isokeydata As String

    Private pr_primaryManual As Boolean
    Private pr_primaryCertificationFile As String
    Private pr_primaryCertificationMessage As String
    Private pr_primaryFirstPointStart As Date
    Private pr_primarySecondPointStart As Date
    Private pr_primaryFirstPointRead As Decimal
    Private pr_primarySecondPointRead As Decimal

    Private pr_sampleFirstPointRead As Decimal
    Private pr_sampleSecondPointRead As Decimal

    Private pr_bathFirstPointRead As Decimal
    Private pr_bathSecondPointRead As Decimal


    Private pr_timeFirstPoint As Date
    Private pr_timeSecondPoint As Date

    Private pr_primarySecondPointEnd As Date

    Private pr_primaryJoinPointRetry As Boolean
    Private pr_primaryJoinPointStart As Date
    Private pr_primaryJoinPointRead As Decimal

    Private pr_primaryMeasureJoinPointStart As Date
    Private pr_primaryMeasureJoinPointRead As Decimal

    ' Dati dei fittici per la calibrazione temperatura
    Private pr_dataTempCalSource() As String
    ''' <summary>
    ''' These arrays are declared without bounds, so they stay Nothing until assigned or ReDim'd.
    ''' Indexing them earlier throws NullReferenceException.
    ''' </summary>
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
    ' only in upgrade service
    Private pr_tempLicenseId As Integer
    ' Note per salvataggio
    Private pr_note As String

    ' Interface
    Private pr_dbFunc As daDAQDBSFunctions
    ''' <summary>
    ''' Holds a result DataTable, which is Nothing until one is created or assigned.
    ''' </summary>
    Private pr_resultdt As DataTable
    Private pr_adminUser As RabInfo.AdminUser

    ''' <summary>
    ''' All of these flags default to False, so each described condition counts as off until code
    ''' sets it.
    ''' </summary>
    Private pr_idle As Boolean          ' Pannello in repeat non data e in repeat data non attivo
    Private pr_closing As Boolean       ' Strumento in chiusura
    Private pr_sended As Boolean        ' Nuovo comando
    Private pr_acceptStateMod As Boolean ' Sblocco dei comandi, aspetto che la stabilab mi risponda per sbloccare
    Private pr_pwdPass As Boolean

    Private pr_pwdCPass As Boolean
    Private pr_setting As Boolean       ' Settaggio Strumento
    Private pr_setGraphic As Boolean    ' Impostazione del grafico
    Private pr_mclendshowed As Boolean  ' Analisi di repeat MCL completate
    Private pr_deviceTest As Boolean

    ' Connection
    Private pr_testSocket As Socket
    ''' <summary>
    ''' The socket and its send buffer begin as Nothing, and the failure count begins at zero.
    ''' </summary>
    Private pr_dataToSend As String
    Private pr_connectionFails As Integer
    Private pr_connectionWaiting As Boolean

    Private pr_panelMAC As String
    Private pr_panelIp As String
    Private pr_panelName As String
    Private pr_panelTrace As Integer
    Private pr_panelAutomaticStart As Boolean
    Private pr_panelAutomaticStartErrors As Short

    ''' <summary>
    ''' The pr_last fields keep earlier values of the name, address, position and trace level next
    ''' to the current pr_panel fields, so the two sets can be compared.
    ''' </summary>
    Private pr_lastDeviceIp As String
    Private pr_lastName As String
    Private pr_lastTop As Decimal
    Private pr_lastLeft As Decimal
    Private pr_lastTraceLevel As Integer

    Private pr_closeOnError As Boolean

    ''' <summary>
    ''' Compile-time constant 120, declared beside the thread field that follows it.
    ''' </summary>
    Private Const CO_MAX_RX_STATUS As Integer = 120
    ''' <summary>
    ''' Windows Forms controls may only be touched from the UI thread. Code running on this thread
    ''' or on pr_checkServiceThread must go through Invoke or BeginInvoke to update the form.
    ''' </summary>
    Private pr_checkRxStatusThread As Thread
    Private pr_startMeasureSat As Decimal

    ' Gestione Analisi 
    Private pr_dtSamplesSat As DataTable
    ''' <summary>
    ''' Analysis identifier and timing, which are zero or Date.MinValue until an analysis sets them.
    ''' </summary>
    Private pr_anaId As Integer
    Private pr_lastMeasureTime As Date
    Private pr_startMeasure As Decimal
    Private pr_sampleTime As Integer
    ' Nome e linea campione Analisi su strumento
    Private pr_dtSamples As DataTable
    ' Nome e linea campione Analisi su strumento
    Private pr_sampleCode As String
    ' Tipo di analisi da eseguire
    Private pr_tipoAnalisi As String
    ' Tipo di campione da eseguire
    Private pr_tipoCampione As String
    Private pr_sampleTypeId As Integer

    Private pr_waittime As Short
    Private pr_lastManualValueTime As Date

    Private pr_certservicepath As String
    Private pr_dataservicepath As String
    Private pr_savedPDFToISOKey As Boolean
    Private pr_endTempCalFile As String
    Private pr_endTempCalSent As Boolean
    ''' <summary>
    ''' Keeping this ListViewItem reference keeps the item reachable even after it is removed from
    ''' its list.
    ''' </summary>
    Private pr_lastclickitem As ListViewItem
    Private pr_lastclickservice As Boolean

    ''' <summary>
    ''' Four separate daResize instances, declared once each.
    ''' </summary>
    Private pr_resize As daResize
    Private pr_resizeGraphic As daResize
    Private pr_resizeParameters As daResize
    Private pr_resizeSettings As daResize

    Private pr_certificati As DataTable


    ''' <summary>
    ''' FormWindowState defaults to Normal, its zero value, until one of these fields is assigned.
    ''' </summary>
    Private pr_winstatestart As FormWindowState

    Private pr_lastWindowsState As FormWindowState

    Private pr_emailIndex As Short

    Private pr_startVisible As Boolean

    Private pr_editSampleType As String
    Private pr_editMCOSampleTime As String
    Private pr_editMCOSampleMemories As String
    ''' <summary>
    ''' Each edit group pairs a Boolean with its strings, pr_editMCO with the two MCO fields and
    ''' pr_editMCL with the duration.
    ''' </summary>
    Private pr_editMCO As Boolean

    Private pr_editMCLDuration As String
    Private pr_editMCL As Boolean

    Private pr_primaryshared As Boolean ' True se sto condividendo la secondaria dalla calibrazione temperatura


    ''' <summary>
    ''' Step counter held as a Short, starting at zero.
    ''' </summary>
    Private pr_tempCertificationCompleteStep As Short

    Private pr_checkservice As Short
    Private pr_checkServiceThread As Thread
    Private pr_satModeRefreshing As Boolean
    ''' <summary>
    ''' There are ten Short fields from pr_MENO_4_20 through pr_4_40, with the two Decimal working
    ''' temperatures after them. Their names are used here as they stand, and all start at zero.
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
    Private pr_2_workingtemp As Decimal
    Private pr_4_workingtemp As Decimal
End Class
