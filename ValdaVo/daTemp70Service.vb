' Hosts a net.tcp WCF endpoint for the ITemp70Service contract, which the owning process starts
' and stops through StartService and StopService. StartService first asks RabInfo.IsModuleEnabled
' about the "temp70" module, passing it the module fields. Only if that check succeeds does it
' call prf_start, which reads optional limits from temp70conf.xml, builds the binding and
' throttling, and opens a ServiceHost around one daTemp70ServiceWcf object. StopService calls
' prs_stop, which stops that object and closes the host, and then clears the module fields.
' StartService and StopService check and set the started, starting and closing flags while holding
' pr_sem, so overlapping calls return early instead of doing the work twice.
Imports System.ServiceModel
Imports System.ServiceModel.Description

Imports makSharedFunctions
Imports DA.Services.Base
Imports DA.Services.Interfaces
Imports System.IO

Public Class daTemp70Service

#Region "Private"
       ''' <summary>
       ''' Guards the three state flags and the resets of the module fields. Each WaitOne in this
       ''' class is paired with a ReleaseMutex on every exit path, because a Mutex belongs to the
       ''' thread that acquired it.
       ''' </summary>
       Private pr_sem As New System.Threading.Mutex                         'Semaforo per la sincronizzazione dei thread

       Private pr_closing As Boolean                                        'Chiusura servizio richiesta
       Private pr_started As Boolean                                        'Servizi start
       Private pr_starting As Boolean                                       'Servizio in avvio

       Private pr_applicationpath As String


       Private pr_dataTemp70Source() As String                               'valori dei sorgenti associati al modulo temp70
       Private pr_dataTemp70Update() As String                               'valori relativi alle informazioni di aggiornamento
       Private pr_dataTemp70File As String
       Private pr_dataTemp70Drive As String
       Private pr_dataTemp70Days As Short
       Private pr_dataTemp70Attached() As String                             'array di path di allegati


       Private pr_baseAddress As Uri
       Private pr_netTcpBinding As NetTcpBinding
       Private pr_host As ServiceHost

       Private pr_nettcpServiceUrl As String

       ''' <summary>
       ''' Receive timeout in minutes: prf_start splits it into hours and minutes, and a value of
       ''' zero or less means eight hours.
       ''' </summary>
       Private pr_sessionTimeout As Integer
       ''' <summary>
       ''' This field and the next default to 50 and 2000 in prf_start and are copied into the
       ''' ServiceThrottlingBehavior.
       ''' </summary>
       Private pr_maxConcurrentCalls As Integer
       Private pr_maxConcurrentSessions As Integer

#End Region

#Region "Properties"

       ''' <summary>
       ''' Returns entry 9 of the module source values when the array has at least ten entries,
       ''' otherwise an empty string. It is empty before a successful start and after a stop,
       ''' because those paths set the array to Nothing.
       ''' </summary>
       Public ReadOnly Property CertificationMessage As String
           Get
               If Not IsNothing(pr_dataTemp70Source) AndAlso pr_dataTemp70Source.Length > 9 Then
                   Return (pr_dataTemp70Source(9))
               End If

               Return ""
           End Get
       End Property

       ''' <summary>
       ''' Returns the first attachment path only when the array holds two or more entries,
       ''' otherwise an empty string.
       ''' </summary>
       Public ReadOnly Property CertificationPDF As String
           Get
               If Not IsNothing(pr_dataTemp70Attached) AndAlso pr_dataTemp70Attached.Length > 1 Then
                   Return (pr_dataTemp70Attached(0))
               End If

               Return ""
           End Get
       End Property

#End Region


#Region "Stati"
       ''' <summary>
       ''' True while StopService is running its stop work; prf_start sets it back to False.
       ''' </summary>
       Public ReadOnly Property Stopping As Boolean
           Get
               Return pr_closing
           End Get
       End Property

       Public ReadOnly Property Started As Boolean
           Get
               Return pr_started
           End Get
       End Property


       Public ReadOnly Property Starting As Boolean
           Get
               Return pr_starting
           End Get
       End Property

#End Region

#Region "Metodi Pubblici"

       ''' <summary>
       ''' Avvio del servizio 
       ''' </summary>
       ''' <returns></returns>
       ''' <remarks></remarks>
       Public Function StartService(pApplicationPath As String) As Boolean


           'INIZIO ATTESA STARTUP SERVIZI REMOTI
           pr_applicationpath = pApplicationPath

           ' Checks and claims the start under the mutex. An already started service returns True,
           ' while a start in progress on another thread makes this call return False without
           ' waiting.
           pr_sem.WaitOne()
           If pr_started Then
               pr_sem.ReleaseMutex()
               Return True
           End If
           If pr_starting Then
               pr_sem.ReleaseMutex()
               Return False
           End If
           pr_starting = True
           pr_sem.ReleaseMutex()

           ' The fields are cleared outside the mutex; pr_starting, set above, keeps other
           ' StartService calls out until this attempt ends.
           pr_dataTemp70Attached = Nothing
           pr_dataTemp70Source = Nothing
           pr_dataTemp70Update = Nothing
           pr_dataTemp70File = ""
           pr_dataTemp70Drive = ""
           pr_dataTemp70Days = 0

           Dim lError As String = ""
           Dim lAllMode As Boolean
           ' The module check for "temp70" receives the module fields, and a False result skips
           ' prf_start and takes the reset branch below.
           If RabInfo.IsModuleEnabled("temp70",
                              pr_dataTemp70Days,
                              "",
                              pr_dataTemp70Update,
                              pr_dataTemp70Source,
                              pr_dataTemp70File,
                              pr_dataTemp70Drive,
                              pr_dataTemp70Attached,
                              lAllMode,
                              lError
                              ) Then
               ' On success both flags change together under the mutex, so StartService callers,
               ' which check under it, never see both set.
               If prf_start() Then
                   pr_sem.WaitOne()
                   pr_started = True
                   pr_starting = False
                   pr_sem.ReleaseMutex()
               Else
                   ' A failed host start clears the module fields again, so the certification
                   ' properties return empty strings, and clears pr_starting so a later call can
                   ' retry.
                   pr_sem.WaitOne()
                   pr_dataTemp70Attached = Nothing
                   pr_dataTemp70Source = Nothing
                   pr_dataTemp70Update = Nothing
                   pr_dataTemp70File = ""
                   pr_dataTemp70Drive = ""
                   pr_dataTemp70Days = 0
                   pr_started = False
                   pr_starting = False
                   pr_sem.ReleaseMutex()
               End If
           Else
               pr_sem.WaitOne()
               pr_dataTemp70Attached = Nothing
               pr_dataTemp70Source = Nothing
               pr_dataTemp70Update = Nothing
               pr_dataTemp70File = ""
               pr_dataTemp70Drive = ""
               pr_dataTemp70Days = 0
               pr_started = False
               pr_starting = False
               pr_sem.ReleaseMutex()
           End If

           ' True only when prf_start succeeded in this call.
           Return pr_started
       End Function

       ''' <summary>
       ''' Stop del servizio Remoto
       ''' </summary>
       ''' <remarks></remarks>
       Public Sub StopService()

           pr_sem.WaitOne()
           ' A stop is skipped when nothing is running or another thread is already stopping;
           ' setting pr_closing claims the stop.
           If Not pr_started OrElse pr_closing Then
               pr_sem.ReleaseMutex()
               Exit Sub
           End If
           pr_closing = True
           pr_sem.ReleaseMutex()

           ' Runs outside the mutex because closing the host can block; pr_closing keeps other
           ' StopService calls out meanwhile.
           prs_stop(True)

           ' Clears the module fields and all three flags together, which leaves the object ready
           ' for another StartService.
           pr_sem.WaitOne()
           pr_dataTemp70Attached = Nothing
           pr_dataTemp70Source = Nothing
           pr_dataTemp70Update = Nothing
           pr_dataTemp70File = ""
           pr_dataTemp70Drive = ""
           pr_dataTemp70Days = 0

           pr_starting = False
           pr_started = False
           pr_closing = False

           pr_sem.ReleaseMutex()


       End Sub

#End Region

#Region "Metodi Privati"

       ''' <summary>
       ''' Start servizio remoto 
       ''' </summary>
       ''' <returns></returns>
       ''' <remarks></remarks>
       Private Function prf_start() As Boolean

           Dim lXmlAttribute As System.Xml.XmlAttribute
           Dim lXMLDocument As System.Xml.XmlDocument
           Dim lXmlNode As System.Xml.XmlNode
           Dim lXmlNodeData As System.Xml.XmlNode

           ' Defaults used when temp70conf.xml is missing or unreadable, or when it lacks a usable
           ' value for an attribute.
           pr_sessionTimeout = 10
           pr_maxConcurrentCalls = 50
           pr_maxConcurrentSessions = 2000

           pr_closing = False


           ' An empty path falls back to the folder of the executing assembly; the config file and
           ' the log calls use this folder.
           If pr_applicationpath = "" Then
               pr_applicationpath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
           End If

           ' Default endpoint address, replaced by a non-empty nettcpurl attribute.
           pr_nettcpServiceUrl = "net.tcp://localhost:8268/daTemp70Service"

           DA.Services.Base.daSharedUtility.AddLog("daTemp70Service", "Start in corso", "Inizializzazioni", pr_applicationpath)
           Try
               If IO.File.Exists(pr_applicationpath & "\temp70conf.xml") Then
                   lXMLDocument = New System.Xml.XmlDocument()
                   lXMLDocument.Load(pr_applicationpath & "\temp70conf.xml")
                   lXmlNodeData = lXMLDocument.DocumentElement
                   If Not IsNothing(lXmlNodeData) Then
                       ' Only child elements named "settings" are read, and only their four known
                       ' attribute names are applied; other names are ignored.
                       For Each lXmlNode In lXmlNodeData.ChildNodes
                           Select Case lXmlNode.Name

                               Case "settings"
                                   For Each lXmlAttribute In lXmlNode.Attributes
                                       Select Case lXmlAttribute.Name
                                           Case "sessiontimeout"
                                               ' A non-numeric value keeps the current setting.
                                               ' CInt rounds a fractional number, so "12.6" becomes
                                               ' 13.
                                               If lXmlAttribute.Value() > "" AndAlso IsNumeric(lXmlAttribute.Value()) Then
                                                   pr_sessionTimeout = CInt(lXmlAttribute.Value())
                                               End If
                                           Case "maxConcurrentCalls"
                                               If lXmlAttribute.Value() > "" AndAlso IsNumeric(lXmlAttribute.Value()) Then
                                                   pr_maxConcurrentCalls = CInt(lXmlAttribute.Value())
                                               End If
                                           Case "maxConcurrentSessions"
                                               If lXmlAttribute.Value() > "" AndAlso IsNumeric(lXmlAttribute.Value()) Then
                                                   pr_maxConcurrentSessions = CInt(lXmlAttribute.Value())
                                               End If
                                           Case "nettcpurl"
                                               If lXmlAttribute.Value() > "" Then
                                                   pr_nettcpServiceUrl = lXmlAttribute.Value()
                                               End If
                                       End Select
                                   Next
                           End Select
                       Next

                   End If
               End If
           Catch ex As Exception
               ' Any error while reading the file is logged, and startup continues with the
               ' defaults plus any attributes applied before the error.
               DA.Services.Base.daSharedUtility.AddLog("START", "EXCEPTION CHECKING SETTINGS", ex.Message, pr_applicationpath)
           End Try

           DA.Services.Base.daSharedUtility.AddLog("daTemp70Service", "Start in corso", "Configurato", pr_applicationpath)

           '**************************************************************
           '*************** NET.TCP PROTOCOL SERVICE *********************
           '**************************************************************

           Try

               pr_netTcpBinding = New NetTcpBinding()

               pr_netTcpBinding.PortSharingEnabled = False
               If pr_sessionTimeout > 0 Then
                   ' TimeSpan takes hours, minutes and seconds, so the default 10 gives 0 h 10 min
                   ' and 90 gives 1 h 30 min.
                   pr_netTcpBinding.ReceiveTimeout = New TimeSpan(pr_sessionTimeout \ 60, pr_sessionTimeout Mod 60, 0)
               Else
                   pr_netTcpBinding.ReceiveTimeout = New TimeSpan(8, 0, 0)
               End If

               ' The host wraps one pre-built daTemp70ServiceWcf object, which prs_stop later
               ' reaches through SingletonInstance.
               pr_host = New ServiceHost(New daTemp70ServiceWcf())

               Dim throttling As New ServiceThrottlingBehavior

               ' Set to one, matching the single service object passed to the host.
               throttling.MaxConcurrentInstances = 1
               throttling.MaxConcurrentCalls = pr_maxConcurrentCalls
               throttling.MaxConcurrentSessions = pr_maxConcurrentSessions
               pr_host.Description.Behaviors.Add(throttling)


               pr_host.AddServiceEndpoint(
                   GetType(ITemp70Service),
                   pr_netTcpBinding,
                   pr_nettcpServiceUrl
               )

               ' Any failure while building or opening the host is logged and returns False, which
               ' makes StartService reset its state.
               pr_host.Open()
           Catch ex As Exception
               DA.Services.Base.daSharedUtility.AddLog("START", "EXCEPTION STARTING NET.TCP SERVICE", ex.Message, pr_applicationpath)
               Return False
           End Try

           DA.Services.Base.daSharedUtility.AddLog("daTemp70Service", "Servizio", "Attivo", pr_applicationpath)

           Return True

       End Function

       Private Sub prs_stop(pStopSocket As Boolean)

           pr_closing = True

           DA.Services.Base.daSharedUtility.AddLog("daTemp70Service", "Chiusura in corso", "Attesa chiusura servizi", pr_applicationpath)

           Try
               ' If SingletonInstance is not a daTemp70ServiceWcf, TryCast yields Nothing, and the
               ' resulting exception is logged like any other, so the host is still closed below.
               TryCast(pr_host.SingletonInstance, daTemp70ServiceWcf).StopService()
           Catch ex As Exception
               DA.Services.Base.daSharedUtility.AddLog("daTemp70Service", "Chiusura in corso", "daTemp70Service Service exception:" & ex.Message, pr_applicationpath)
           End Try
           DA.Services.Base.daSharedUtility.AddLog("daTemp70Service", "Chiusura in corso", "daTemp70Service Service chiuso", pr_applicationpath)

           Try
               ' Errors while closing are ignored so the code goes on to release the host
               ' reference.
               pr_host.Close()
           Catch ex As Exception

           End Try

           DA.Services.Base.daSharedUtility.AddLog("daTemp70Service", "Chiusura in corso", "Host Service chiuso", pr_applicationpath)

           ' Dropping the reference lets a later prf_start create a new host.
           pr_host = Nothing

           DA.Services.Base.daSharedUtility.AddLog("daTemp70Service", "Stato servizio", "chiuso", pr_applicationpath)

       End Sub

#End Region

   End Class
