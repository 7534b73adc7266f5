Imports ValdaVo.DA.DAQ.Monitor
Imports ValdaVo.DA.DAQ.Monitor.ClassDAQMonitor
Imports DA.Devices.Interfaces
Imports makShareFunctions
Imports System.Threading

Partial Public Class mdiCheckstab
    Inherits System.Windows.Forms.Form

    '   Delegato  *************************************************************
    '   *****************************************************************************************************
    '   *****************************************************************************************************
    '   Variabili     ************************************************************
    '   *****************************************************************************************************
    Private pr_broadcastMutex As New Threading.Mutex
    ''' <summary>
    ''' Device_OnShowed looks up keys made of the device IP plus "teston" here, and a missing key
    ''' leaves test data off for that panel.
    ''' </summary>
    Private pr_devicetestdef As New Hashtable 'Definizione del Test
    Private pr_runningDevices As New Hashtable
    Private pr_runningDevicesData As New Hashtable
    ''' <summary>
    ''' DeviceTEST_Click hands this list to the history dialog, then reads each value as a
    ''' TestInterval in key order.
    ''' </summary>
    Private pr_devicesHistoryList As New Collections.SortedList
    Private pr_devicesOnlineGraphics As rfDeviceGraphicsOnline
    '   *****************************************************************************************************

    '   Services      *************************************************************
    '   *****************************************************************************************************

    '   *****************************************************************************************************

    Public Sub New()
        ' If the form's controls cannot be built, a message is shown and End stops the whole
        ' process, so a half-built main window is never used.
        Try
            InitializeComponent()
        Catch ex As Exception
            MsgBox("Main window creating error !", MsgBoxStyle.Critical)
            End
        End Try
        Try
            ' The first attempt includes Tls13. If the runtime rejects that value, the catch below
            ' retries without it, and if that also fails the process keeps its existing protocol
            ' setting.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Ssl3 Or System.Net.SecurityProtocolType.Tls Or System.Net.SecurityProtocolType.Tls11 Or System.Net.SecurityProtocolType.Tls12 Or System.Net.SecurityProtocolType.Tls13
        Catch ex As Exception
            Try
                System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Ssl3 Or System.Net.SecurityProtocolType.Tls Or System.Net.SecurityProtocolType.Tls11 Or System.Net.SecurityProtocolType.Tls12
            Catch
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Bundles a message's content, attachments, sender and recipient with the SMTP connection
    ''' settings, so one value carries everything a send needs.
    ''' </summary>
    Private Structure EmailToSend
        Dim SourcePanel As Object
        Dim Subject As String
        Dim Body As String
        Dim AttachFiles As String()
        Dim FromEmail As String
        Dim FromDisplay As String
        Dim ToEmail As String
        Dim ToDisplay As String
        Dim SmtpServer As String
        Dim SmtpLogin As String
        Dim SmtpPwd As String
        Dim SmtpPort As String
        Dim SmtpSSL As Boolean
        Dim Notify As Boolean
    End Structure
End Class
