Imports System.ServiceModel
Imports DA.Services.Base
Imports DA.Services.Interfaces

''' <summary>
''' Inherits the connection plumbing (pr_service, pr_username, pr_password, pr_startupPath) from
''' daBaseServiceClient and supplies the net.tcp channel through the prf_getService override.
''' </summary>
Public Class daCheckStabMonitorClient
    Inherits DA.Services.Base.daBaseServiceClient

    ''' <summary>
    ''' Ten-digit month-day-hour-minute-second stamp set in prf_getService and cleared by
    ''' EndSession. It is the prefix of every id made by prf_getNewSessionId and is also the key
    ''' ReadImgSize sends.
    ''' </summary>
    Private pr_sessionId As String
    Private pr_isConnected As Boolean
    Private pr_lastSessionId As String

#Region "General variables"
    ''' <summary>
    ''' Hands every argument unchanged to the base constructor; this class adds no setup of its own.
    ''' </summary>
    Sub New(pStartUpPath As String, pServiceUrl As String, pUsername As String, pPassword As String)
        MyBase.New(pStartUpPath, pServiceUrl, pUsername, pPassword)
    End Sub

    ''' <summary>
    ''' Override of the base hook that builds the service proxy. The pServiceUrl, the inherited
    ''' credentials and the two literal 1 arguments are passed to daChannels.GetNetTcpDAClient,
    ''' whose result becomes the service object.
    ''' </summary>
    Protected Overrides Function prf_getService(ByVal pServiceUrl As String) As DA.Services.Base.IBaseService
        ' Stamps the session prefix at channel build time. A build on 5 March at 14:07:09 gives
        ' "0305140709".
        pr_sessionId = Format(Now, "MMddHHmmss")
        Return daChannels.GetNetTcpDAClient(pServiceUrl, pr_username, pr_password, 1, 1)
    End Function

    ''' <summary>
    ''' Intentionally empty override; no service-side initialisation is performed for this client.
    ''' </summary>
    Protected Overrides Sub prf_initService()
    End Sub

    ''' <summary>
    ''' Convenience wrapper that always passes pr_startupPath, with no check on whether that path is
    ''' empty.
    ''' </summary>
    Sub AddLog(ByVal pSource As String, ByVal pSubject As String, ByVal pMessage As String)
        daSharedUtility.AddLog(pSource, pSubject, pMessage, pr_startupPath)
    End Sub

    ''' <summary>
    ''' Exposes the current prefix. It is empty after a successful or failed EndSession, and unset
    ''' until the channel has been built.
    ''' </summary>
    Public ReadOnly Property SessionId As String
        Get
            Return pr_sessionId
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Returns the service's own EndSession result, or False if the call throws or there is no
    ''' channel.
    ''' </summary>
    Public Function EndSession() As Boolean
        If Not (pr_service Is Nothing) Then
            Try
                EndSession = CType(pr_service, ICheckStabMonitorService).EndSession
            Catch ex As FaultException(Of daException)
                ' The `> ""` test is a string comparison, so logging only happens when a non-empty
                ' startup path is set. Every handler in this class uses the same guard.
                If pr_startupPath > "" Then daSharedUtility.AddLog("EndSession", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                EndSession = False
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("EndSession", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                EndSession = False
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("EndSession", "EXCEPTION", ex.Message, pr_startupPath)
                EndSession = False
            End Try
            ' Cleared after the Try whatever the outcome, so ids generated afterwards by
            ' prf_getNewSessionId carry only their own timestamp (ten digits instead of twenty).
            pr_sessionId = ""
        Else
            ' Without a channel, pr_sessionId is left as it was.
            EndSession = False
        End If
    End Function

#Region "Transfer images"
    ''' <summary>
    ''' Releases the server-side image read identified by pImgCode, which is the code ReadImgOpen
    ''' handed back. Returns "" on success or one of the usual status strings.
    ''' </summary>
    Public Function CloseReadImg(pImgCode As String) As String
        Dim vUsername As String
        If Not (pr_service Is Nothing) Then
            ' Every image-transfer call identifies itself with this fixed username rather than the
            ' channel credentials.
            vUsername = "svcwriter"
            Try
                ' The service call returns nothing here, so success simply means no exception was
                ' raised.
                CType(pr_service, ICheckStabMonitorService).CloseReadImg(pImgCode, vUsername)
                CloseReadImg = ""
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("CloseReadImg", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                CloseReadImg = "exception: " & ex.Message
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("CloseReadImg", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                ' Communication failures are reported as "no service" without the message text;
                ' faults and other exceptions keep their message in the "exception: " form.
                CloseReadImg = "no service"
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("CloseReadImg", "EXCEPTION", ex.Message, pr_startupPath)
                CloseReadImg = "exception: " & ex.Message
            End Try
        Else
            ' "no session" here means only that pr_service is Nothing; pr_sessionId is not
            ' consulted.
            CloseReadImg = "no session"
        End If
    End Function

    ''' <summary>
    ''' Two-step fetch. It first asks the service for the length of the buffer behind pImgCode, then
    ''' fetches the data only if that step succeeded and reported a positive length.
    ''' </summary>
    Public Function ReadImgBuffer(pImgCode As String, ByRef poutBuffer As Byte(), ByRef poutBufferLength As Integer) As String
        Dim vUsername As String
        If Not (pr_service Is Nothing) Then
            vUsername = "svcwriter"
            Try
                ' On an exception poutBufferLength keeps whatever value the caller passed in,
                ' because the assignment never happens.
                poutBufferLength = CType(pr_service, ICheckStabMonitorService).ReadImgBufferLength(pImgCode, vUsername)
                ReadImgBuffer = ""
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("ReadImgBuffer", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                ReadImgBuffer = "exception: " & ex.Message
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("ReadImgBuffer", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                ReadImgBuffer = "no service"
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("ReadImgBuffer", "EXCEPTION", ex.Message, pr_startupPath)
                ReadImgBuffer = "exception: " & ex.Message
            End Try
            ' The status must still be "" before the fetch is tried, so a failed length call never
            ' triggers the second request. With a length of 0 the method returns "" and leaves
            ' poutBuffer untouched.
            If ReadImgBuffer = "" AndAlso poutBufferLength > 0 Then
                Try
                    ' Replaces the caller's array with whatever ReadImgBufferPart returns. The
                    ' received array is not checked against poutBufferLength.
                    poutBuffer = CType(pr_service, ICheckStabMonitorService).ReadImgBufferPart(pImgCode, vUsername)
                    ReadImgBuffer = ""
                Catch ex As FaultException(Of daException)
                    If pr_startupPath > "" Then daSharedUtility.AddLog("ReadImgBufferPart", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                    ReadImgBuffer = "exception: " & ex.Message
                Catch ex As CommunicationException
                    If pr_startupPath > "" Then daSharedUtility.AddLog("ReadImgBufferPart", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                    ReadImgBuffer = "no service"
                Catch ex As Exception
                    If pr_startupPath > "" Then daSharedUtility.AddLog("ReadImgBufferPart", "EXCEPTION", ex.Message, pr_startupPath)
                    ReadImgBuffer = "exception: " & ex.Message
                End Try
            End If
        Else
            ' Both out parameters are left untouched when there is no channel.
            ReadImgBuffer = "no session"
        End If
    End Function

    ''' <summary>
    ''' Opens a server-side read of an image of type pImgType under a freshly generated code. The
    ''' code is returned through poutImgCode only when the service accepts the open.
    ''' </summary>
    Public Function ReadImgOpen(pImgType As String, ByRef poutImgCode As String) As String
        Dim vUsername As String, vImgCode As String
        If Not (pr_service Is Nothing) Then
            ' Cleared first so that any failure path leaves the caller with an empty code rather
            ' than a stale one.
            poutImgCode = ""
            ' With pr_sessionId "0305140709" and a call at 14:15:30 on the same day, the code is
            ' "03051407090305141530". Two opens within the same second produce the same code.
            vImgCode = prf_getNewSessionId()
            vUsername = "svcwriter"
            Try
                ' A False reply from the service is reported as "not opened", which is distinct
                ' from an exception.
                If (CType(pr_service, ICheckStabMonitorService).ReadImgOpen(vImgCode, pImgType, vUsername)) Then
                    ReadImgOpen = ""
                Else
                    ReadImgOpen = "not opened"
                End If
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("ReadImgOpen", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                ReadImgOpen = "exception: " & ex.Message
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("ReadImgOpen", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                ReadImgOpen = "no service"
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("ReadImgOpen", "EXCEPTION", ex.Message, pr_startupPath)
                ReadImgOpen = "exception: " & ex.Message
            End Try
            ' Only a fully successful open publishes the code; the caller then passes it as
            ' pImgCode to ReadImgBuffer and CloseReadImg.
            If ReadImgOpen = "" Then poutImgCode = vImgCode
        Else
            ReadImgOpen = "no session"
        End If
    End Function

    ''' <summary>
    ''' Queries the size of an image of type pImgType. The key sent is the session prefix itself,
    ''' not a code from ReadImgOpen.
    ''' </summary>
    Public Function ReadImgSize(pImgType As String, ByRef poutImgSize As Long) As String
        Dim vUsername As String
        If Not (pr_service Is Nothing) Then
            ' Reset before the call, so any failure returns 0 in poutImgSize alongside the error
            ' string.
            poutImgSize = 0
            vUsername = "svcwriter"
            Try
                ' Log entries from this method's handlers use the source name "ReadImgOpen".
                poutImgSize = CType(pr_service, ICheckStabMonitorService).ReadImgSize(pr_sessionId, pImgType, vUsername)
                ReadImgSize = ""
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("ReadImgOpen", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                ReadImgSize = "exception: " & ex.Message
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("ReadImgOpen", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                ReadImgSize = "no service"
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("ReadImgOpen", "EXCEPTION", ex.Message, pr_startupPath)
                ReadImgSize = "exception: " & ex.Message
            End Try
        Else
            ReadImgSize = "no session"
        End If
    End Function
#End Region

#Region "Monitor Data"
    ''' <summary>
    ''' Sends a batch of monitor records in one call. Returns "" when the service accepts them and
    ''' "false" when it answers False.
    ''' </summary>
    Public Function SetMonitorData(pMonitorData As daMonitorData()) As String
        Dim vUsername As String
        If Not (pr_service Is Nothing) Then
            ' Pre-set to success so that only a False reply or an exception changes the result.
            SetMonitorData = ""
            vUsername = "svcwriter"
            Try
                If Not (CType(pr_service, ICheckStabMonitorService).SetMonitorData(pMonitorData, vUsername)) Then SetMonitorData = "false"
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetMonitorData", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                SetMonitorData = "exception: " & ex.Message
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetMonitorData", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                SetMonitorData = "no service"
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetMonitorData", "EXCEPTION", ex.Message, pr_startupPath)
                SetMonitorData = "exception: " & ex.Message
            End Try
        Else
            SetMonitorData = "no session"
        End If
    End Function

    ''' <summary>
    ''' Filtered read of monitor records, capped by pMaxrecords, with pDetails forwarded as given.
    ''' Any failure, including a missing channel, yields Nothing, so a caller cannot tell the causes
    ''' apart from the return value.
    ''' </summary>
    Function GetMonitorData(pMaxrecords As Integer, pDetails As Boolean, pSerialNumber As String, pModel As String, pNation As String, pState As String, pCity As String, pCustomer As String) As System.Data.DataTable
        Dim vUsername As String
        If Not (pr_service Is Nothing) Then
            ' Read operations in this block identify themselves as "svcreader" rather than
            ' "svcwriter".
            vUsername = "svcreader"
            Try
                GetMonitorData = CType(pr_service, ICheckStabMonitorService).GetMonitorData(pMaxrecords, pDetails, pSerialNumber, pModel, pNation, pState, pCity, pCustomer, vUsername)
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetMonitorData", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                GetMonitorData = Nothing
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetMonitorData", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                GetMonitorData = Nothing
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetMonitorData", "EXCEPTION", ex.Message, pr_startupPath)
                GetMonitorData = Nothing
            End Try
        Else
            GetMonitorData = Nothing
        End If
    End Function
#End Region

#Region "Device Data"
    ''' <summary>
    ''' Stores a single device record. Returns "" on success, "false" when the service refuses it,
    ''' and the usual strings for exceptions.
    ''' </summary>
    Public Function SetDeviceData(pDeviceData As daDeviceData) As String
        Dim vUsername As String
        If Not (pr_service Is Nothing) Then
            SetDeviceData = ""
            vUsername = "svcwriter"
            Try
                If Not CType(pr_service, ICheckStabMonitorService).SetDeviceData(pDeviceData, vUsername) Then
                    SetDeviceData = "false"
                    ' This log call has no startup-path check, so it is attempted whatever
                    ' pr_startupPath holds. The log entry is labelled as a service exception even
                    ' though the service only answered False.
                    daSharedUtility.AddLog("SetDeviceData", "SERVICE EXCEPTION", "false", pr_startupPath)
                End If
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetDeviceData", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                SetDeviceData = "exception: " & ex.Message
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetDeviceData", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                SetDeviceData = "no service"
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetDeviceData", "EXCEPTION", ex.Message, pr_startupPath)
                SetDeviceData = "exception: " & ex.Message
            End Try
        Else
            SetDeviceData = "no session"
        End If
    End Function

    ''' <summary>
    ''' Returns the service's table for one serial number, or Nothing on any failure or when there
    ''' is no channel.
    ''' </summary>
    Function GetDeviceData(pSerialNumber As String) As System.Data.DataTable
        Dim vUsername As String
        If Not (pr_service Is Nothing) Then
            vUsername = "svcreader"
            Try
                GetDeviceData = CType(pr_service, ICheckStabMonitorService).GetDeviceData(pSerialNumber, vUsername)
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetDeviceData", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                GetDeviceData = Nothing
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetDeviceData", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                GetDeviceData = Nothing
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetDeviceData", "EXCEPTION", ex.Message, pr_startupPath)
                GetDeviceData = Nothing
            End Try
        Else
            GetDeviceData = Nothing
        End If
    End Function

    ''' <summary>
    ''' Sets the mode string for the device with pSerialNumber, using the same pre-set-success and
    ''' "false" conventions as SetDeviceData.
    ''' </summary>
    Public Function SetDeviceMode(pSerialNumber As String, pMode As String) As String
        Dim vUsername As String
        If Not (pr_service Is Nothing) Then
            SetDeviceMode = ""
            vUsername = "svcwriter"
            Try
                ' As in SetDeviceData, a False reply is logged without the startup-path guard.
                If Not CType(pr_service, ICheckStabMonitorService).SetDeviceMode(pSerialNumber, pMode, vUsername) Then
                    SetDeviceMode = "false"
                    daSharedUtility.AddLog("SetDeviceMode", "SERVICE EXCEPTION", "false", pr_startupPath)
                End If
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetDeviceMode", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                SetDeviceMode = "exception: " & ex.Message
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetDeviceMode", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                SetDeviceMode = "no service"
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetDeviceMode", "EXCEPTION", ex.Message, pr_startupPath)
                SetDeviceMode = "exception: " & ex.Message
            End Try
        Else
            SetDeviceMode = "no session"
        End If
    End Function
    ''' <summary>
    ''' The mode string comes straight back from the service. Errors come back in the same string,
    ''' so a caller cannot tell a real mode from "no service", "no session" or an "exception: ..."
    ''' text by type alone.
    ''' </summary>
    Function GetDeviceMode(pSerialNumber As String) As String
        Dim vUsername As String
        If Not (pr_service Is Nothing) Then
            ' Uses the writer identity even though this is a read.
            vUsername = "svcwriter"
            Try
                GetDeviceMode = CType(pr_service, ICheckStabMonitorService).GetDeviceMode(pSerialNumber, vUsername)
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetDeviceMode", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                GetDeviceMode = "exception: " & ex.Message
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetDeviceMode", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                GetDeviceMode = "no service"
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetDeviceMode", "EXCEPTION", ex.Message, pr_startupPath)
                GetDeviceMode = "exception: " & ex.Message
            End Try
        Else
            GetDeviceMode = "no session"
        End If
    End Function
#End Region

#Region "Licenses"
    ''' <summary>
    ''' Registers a license key for serial pSeriale and returns the service's integer result. Local
    ''' failures use fixed negatives: -2 no channel, -3 service fault, -4 communication error, -5
    ''' any other exception.
    ''' </summary>
    Public Function SetLicenseKey(pSeriale As String) As Integer
        Dim vUsername As String
        If Not (pr_service Is Nothing) Then
            vUsername = "svcwriter"
            Try
                ' The service's own value is passed through unchanged, so its range is whatever
                ' the service defines.
                SetLicenseKey = CType(pr_service, ICheckStabMonitorService).SetLicenseKey(pSeriale, vUsername)
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetLicenseKey", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                SetLicenseKey = -3
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetLicenseKey", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                SetLicenseKey = -4
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetLicenseKey", "EXCEPTION", ex.Message, pr_startupPath)
                SetLicenseKey = -5
            End Try
        Else
            SetLicenseKey = -2
        End If
    End Function
    ''' <summary>
    ''' Changes the key for an existing license id. True only when the service call itself returns
    ''' True; every failure path is False.
    ''' </summary>
    Public Function UpdateLicenseKey(pLicenseId As Integer, pSeriale As String) As Boolean
        Dim vUsername As String
        If Not (pr_service Is Nothing) Then
            vUsername = "svcwriter"
            Try
                UpdateLicenseKey = CType(pr_service, ICheckStabMonitorService).UpdateLicenseKey(pLicenseId, pSeriale, vUsername)
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("UpdateLicenseKey", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                UpdateLicenseKey = False
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("UpdateLicenseKey", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                UpdateLicenseKey = False
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("UpdateLicenseKey", "EXCEPTION", ex.Message, pr_startupPath)
                UpdateLicenseKey = False
            End Try
        Else
            UpdateLicenseKey = False
        End If
    End Function

    ''' <summary>
    ''' Writes a license record (type, serial, certification and its date) for pLicenseId. Returns
    ''' the service's Boolean, with False for any exception or a missing channel.
    ''' </summary>
    Public Function SetLicense(pLicenseId As Integer, pLicenseType As String, pSerialNumber As String, pCertification As String, pCertificationData As Date) As Boolean
        Dim vUsername As String
        If Not (pr_service Is Nothing) Then
            vUsername = "svcwriter"
            Try
                SetLicense = CType(pr_service, ICheckStabMonitorService).SetLicense(pLicenseId, pLicenseType, pSerialNumber, pCertification, pCertificationData, vUsername)
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetLicense", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                SetLicense = False
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetLicense", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                SetLicense = False
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetLicense", "EXCEPTION", ex.Message, pr_startupPath)
                SetLicense = False
            End Try
        Else
            SetLicense = False
        End If
    End Function
    ''' <summary>
    ''' Updates only the status string of the license pLicenseId. False is returned both for refusal
    ''' and for errors, so the log is the only place the two are told apart.
    ''' </summary>
    Public Function SetLicenseStatus(pLicenseId As Integer, pStatus As String) As Boolean
        Dim vUsername As String
        If Not (pr_service Is Nothing) Then
            vUsername = "svcwriter"
            Try
                SetLicenseStatus = CType(pr_service, ICheckStabMonitorService).SetLicenseStatus(pLicenseId, pStatus, vUsername)
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetLicenseStatus", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                SetLicenseStatus = False
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetLicenseStatus", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                SetLicenseStatus = False
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetLicenseStatus", "EXCEPTION", ex.Message, pr_startupPath)
                SetLicenseStatus = False
            End Try
        Else
            SetLicenseStatus = False
        End If
    End Function

    ''' <summary>
    ''' Stores one license data object. The service's Boolean becomes "" or "fail", and exceptions
    ''' become the usual status strings.
    ''' </summary>
    Public Function SetLicenseData(pLicenseData As daLicenseData) As String
        Dim vUsername As String
        If Not (pr_service Is Nothing) Then
            vUsername = "svcwriter"
            Try
                If CType(pr_service, ICheckStabMonitorService).SetLicenseData(pLicenseData, vUsername) Then
                    SetLicenseData = ""
                Else
                    SetLicenseData = "fail"
                End If
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetLicenseData", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                SetLicenseData = "exception: " & ex.Message
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetLicenseData", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                SetLicenseData = "no service"
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetLicenseData", "EXCEPTION", ex.Message, pr_startupPath)
                SetLicenseData = "exception: " & ex.Message
            End Try
        Else
            SetLicenseData = "no session"
        End If
    End Function

    ''' <summary>
    ''' Fetches the license data item selected by type and index. The item is returned through
    ''' pData, and the status string says whether it arrived.
    ''' </summary>
    Function GetLicenseData(pLicenseID As Integer, pDataType As String, pDataIndex As Integer, ByRef pData As daLicenseData) As String
        Dim vUsername As String
        If Not (pr_service Is Nothing) Then
            vUsername = "svcreader"
            Try
                ' A Nothing reply is reported as "fail" rather than as an exception.
                pData = CType(pr_service, ICheckStabMonitorService).GetLicenseData(pLicenseID, pDataType, pDataIndex, vUsername)
                If pData Is Nothing Then
                    GetLicenseData = "fail"
                Else
                    GetLicenseData = ""
                End If
            Catch ex As FaultException(Of daException)
                ' Every failure path, including no channel, sets pData to Nothing, so the caller
                ' never keeps a previous object after an error.
                pData = Nothing
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetLicenseData", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                GetLicenseData = "exception: " & ex.Message
            Catch ex As CommunicationException
                pData = Nothing
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetLicenseData", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                GetLicenseData = "no service"
            Catch ex As Exception
                pData = Nothing
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetLicenseData", "EXCEPTION", ex.Message, pr_startupPath)
                GetLicenseData = "exception: " & ex.Message
            End Try
        Else
            pData = Nothing
            GetLicenseData = "no session"
        End If
    End Function

    ''' <summary>
    ''' Counts the license data items of type pDataType. The count comes back through pDataCount,
    ''' and a negative count is also the failure signal.
    ''' </summary>
    Function GetLicenseDataCount(pLicenseID As Integer, pDataType As String, ByRef pDataCount As Integer) As String
        Dim vUsername As String
        If Not (pr_service Is Nothing) Then
            vUsername = "svcreader"
            Try
                pDataCount = CType(pr_service, ICheckStabMonitorService).GetLicenseDataCount(pLicenseID, pDataType, vUsername)
                ' A negative value from the service is kept in pDataCount but turns the status
                ' into "fail"; zero counts as success.
                If pDataCount < 0 Then
                    GetLicenseDataCount = "fail"
                Else
                    GetLicenseDataCount = ""
                End If
            Catch ex As FaultException(Of daException)
                ' Local failures write distinct negatives (-1 fault, -2 communication, -3 other,
                ' -4 no channel), so the count alone identifies the cause.
                pDataCount = -1
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetLicenseDataCount", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                GetLicenseDataCount = "exception: " & ex.Message
            Catch ex As CommunicationException
                pDataCount = -2
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetLicenseDataCount", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                GetLicenseDataCount = "no service"
            Catch ex As Exception
                pDataCount = -3
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetLicenseDataCount", "EXCEPTION", ex.Message, pr_startupPath)
                GetLicenseDataCount = "exception: " & ex.Message
            End Try
        Else
            pDataCount = -4
            GetLicenseDataCount = "no session"
        End If
    End Function
#End Region

    ''' <summary>
    ''' Retrieves the installation table for a serial number through pDT. A Nothing table from the
    ''' service is reported as "fail".
    ''' </summary>
    Public Function GetInstallation(pSerialNumber As String, ByRef pDT As System.Data.DataTable) As String
        Dim vUsername As String
        If Not (pr_service Is Nothing) Then
            vUsername = "svcreader"
            ' Cleared before the call so that pDT is Nothing on every path except a successful
            ' reply.
            pDT = Nothing
            Try
                pDT = CType(pr_service, ICheckStabMonitorService).GetInstallation(pSerialNumber, vUsername)
                If pDT Is Nothing Then
                    GetInstallation = "fail"
                Else
                    GetInstallation = ""
                End If
            Catch ex As FaultException(Of daException)
                pDT = Nothing
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetInstallation", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                GetInstallation = "exception: " & ex.Message
            Catch ex As CommunicationException
                pDT = Nothing
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetInstallation", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                GetInstallation = "no service"
            Catch ex As Exception
                pDT = Nothing
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetInstallation", "EXCEPTION", ex.Message, pr_startupPath)
                GetInstallation = "exception: " & ex.Message
            End Try
        Else
            pDT = Nothing
            GetInstallation = "no session"
        End If
    End Function

    ''' <summary>
    ''' Records where and when the device with pSerialNumber was installed. The service's Boolean
    ''' becomes "" or "fail".
    ''' </summary>
    Public Function SetInstallation(pSerialNumber As String, pCustomer As String, pNation As String, pState As String, pCity As String, pAddress As String, pDate As Date) As String
        Dim vUsername As String
        If Not (pr_service Is Nothing) Then
            ' This write identifies itself as "svcreader".
            vUsername = "svcreader"
            Try
                If CType(pr_service, ICheckStabMonitorService).SetInstallation(pSerialNumber, pCustomer, pNation, pState, pCity, pAddress, pDate, vUsername) Then
                    SetInstallation = ""
                Else
                    SetInstallation = "fail"
                End If
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetInstallation", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                SetInstallation = "exception: " & ex.Message
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetInstallation", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                SetInstallation = "no service"
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetInstallation", "EXCEPTION", ex.Message, pr_startupPath)
                SetInstallation = "exception: " & ex.Message
            End Try
        Else
            SetInstallation = "no session"
        End If
    End Function

    ''' <summary>
    ''' Paged license query. The service call only prepares a result keyed by a fresh id and returns
    ''' its first chunk; prf_getDataResult must then be called with that same id to collect the rest
    ''' and build pDT.
    ''' </summary>
    Function GetLicenses(pStatus As String, pSerialNumber As String, pCertification As String, pStart As Date, pEnd As Date, ByRef pDT As System.Data.DataTable) As String
        Dim vGuid As String, vResult As daResultData = Nothing, vUsername As String
        If Not (pr_service Is Nothing) Then
            ' The id must match between GetResultLicenses and the continuation calls inside
            ' prf_getDataResult, so it is generated once and reused.
            vGuid = prf_getNewSessionId()
            vUsername = "svcreader"
            ' Set to Nothing up front; pDT stays Nothing when the first call fails or returns no
            ' result.
            pDT = Nothing
            Try
                vResult = CType(pr_service, ICheckStabMonitorService).GetResultLicenses(vGuid, pStatus, pSerialNumber, pCertification, pStart, pEnd, vUsername)
                If vResult Is Nothing Then
                    GetLicenses = "fail"
                Else
                    GetLicenses = ""
                End If
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetLicenses", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                GetLicenses = "exception: " & ex.Message
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetLicenses", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                GetLicenses = "no service"
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetLicenses", "EXCEPTION", ex.Message, pr_startupPath)
                GetLicenses = "exception: " & ex.Message
            End Try
            ' The chunks are only collected when the first call succeeded, so vResult is
            ' guaranteed to be non-Nothing inside prf_getDataResult.
            If GetLicenses = "" Then
                ' A failure while assembling or decompressing returns the bare word "exception",
                ' without the message; details are in the log.
                If Not prf_getDataResult(vGuid, vResult, pDT) Then Return "exception"
            End If
        Else
            pDT = Nothing
            GetLicenses = "no session"
        End If
    End Function

    ''' <summary>
    ''' Same two-phase pattern as GetLicenses. A fresh id keys a server-side result of installations
    ''' filtered by customer and location, which prf_getDataResult then collects into pDT.
    ''' </summary>
    Function GetInstallations(pNation As String, pState As String, pCity As String, pCustomer As String, ByRef pDT As System.Data.DataTable) As String
        Dim vGuid As String, vResult As daResultData = Nothing, vUsername As String
        If Not (pr_service Is Nothing) Then
            vGuid = prf_getNewSessionId()
            vUsername = "svcreader"
            pDT = Nothing
            Try
                ' The service's parameter order is customer first, then nation, state and city,
                ' which differs from this method's signature.
                vResult = CType(pr_service, ICheckStabMonitorService).GetResultInstallations(vGuid, pCustomer, pNation, pState, pCity, vUsername)
                If vResult Is Nothing Then
                    GetInstallations = "fail"
                Else
                    GetInstallations = ""
                End If
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetInstallations", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                GetInstallations = "exception: " & ex.Message
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetInstallations", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                GetInstallations = "no service"
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetInstallations", "EXCEPTION", ex.Message, pr_startupPath)
                GetInstallations = "exception: " & ex.Message
            End Try
            ' Only a successful first call leads to assembly; otherwise the status string from the
            ' Try is returned with pDT Nothing.
            If GetInstallations = "" Then
                If Not prf_getDataResult(vGuid, vResult, pDT) Then Return "exception"
            End If
        Else
            pDT = Nothing
            GetInstallations = "no session"
        End If
    End Function

    ''' <summary>
    ''' Customer list query using the same id, first-call, then assemble sequence as
    ''' GetInstallations, with the same filters.
    ''' </summary>
    Function GetCustomers(pNation As String, pState As String, pCity As String, pCustomer As String, ByRef pDT As System.Data.DataTable) As String
        Dim vGuid As String, vResult As daResultData = Nothing, vUsername As String
        If Not (pr_service Is Nothing) Then
            vGuid = prf_getNewSessionId()
            vUsername = "svcreader"
            pDT = Nothing
            Try
                ' Arguments are reordered to the service's customer-first order, exactly as in
                ' GetInstallations.
                vResult = CType(pr_service, ICheckStabMonitorService).GetResultCustomers(vGuid, pCustomer, pNation, pState, pCity, vUsername)
                If vResult Is Nothing Then
                    GetCustomers = "fail"
                Else
                    GetCustomers = ""
                End If
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetCustomers", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                GetCustomers = "exception: " & ex.Message
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetCustomers", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                GetCustomers = "no service"
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetCustomers", "EXCEPTION", ex.Message, pr_startupPath)
                GetCustomers = "exception: " & ex.Message
            End Try
            ' Assembly failure overrides the empty status with "exception".
            If GetCustomers = "" Then
                If Not prf_getDataResult(vGuid, vResult, pDT) Then Return "exception"
            End If
        Else
            pDT = Nothing
            GetCustomers = "no session"
        End If
    End Function

    ''' <summary>
    ''' Builds a 20-character id from the session prefix and the current time; see ReadImgOpen for
    ''' an example. Ids made within the same second are identical.
    ''' </summary>
    Private Function prf_getNewSessionId() As String
        Return pr_sessionId & Format(Now, "MMddHHmmss")
    End Function

    ''' <summary>
    ''' Rebuilds the full query result. It copies the first chunk carried in pResult, keeps asking
    ''' the service for continuation chunks under pSessionId while they report more data, then
    ''' decompresses the combined bytes into a DataSet or DataTable returned through poutData.
    ''' Returns False on an unknown result type, an interrupted continuation or any exception.
    ''' </summary>
    Private Function prf_getDataResult(pSessionId As String, ByRef pResult As daResultData, ByRef poutData As Object) As Boolean
        ' Sized from the first chunk before the Try, so pResult must not be Nothing; callers only
        ' reach this point after checking that. An empty Bytes array gives a zero-length buffer.
        Dim vAllByte(pResult.Bytes.Length - 1) As Byte
        Try
            ' ResultType "DS" or "DT" selects both the object seeded into poutData here and the
            ' decompression routine used later; any other type returns False before any bytes are
            ' copied.
            If pResult.ResultType = "DS" Then
                poutData = pResult.ResultDS
            ElseIf pResult.ResultType = "DT" Then
                poutData = pResult.ResultDT
            Else
                Return False
            End If
            ' Copies the first chunk into the growing buffer.
            For vIdx = 0 To vAllByte.Length - 1
                vAllByte(vIdx) = pResult.Bytes(vIdx)
            Next
            ' Continuation calls are made only when the first chunk says more data follows.
            If pResult.ResultContinue Then
                Dim vLenBefore As Integer, vResultPart As daResultDataContinue
                vLenBefore = vAllByte.Length
                Do
                    Try
                        ' Each request uses the same id the first call used, plus the fixed key
                        ' "resultinfo". Any exception is logged and turned into Nothing, which
                        ' ends the loop.
                        vResultPart = CType(pr_service, ICheckStabMonitorService).GetResultDataContinue(pSessionId, "resultinfo")
                    Catch ex As FaultException(Of DA.Services.Interfaces.daException)
                        If pr_startupPath > "" Then daSharedUtility.AddLog("prf_getDataResult", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                        vResultPart = Nothing
                    Catch ex As CommunicationException
                        If pr_startupPath > "" Then daSharedUtility.AddLog("prf_getDataResult", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                        vResultPart = Nothing
                    Catch ex As Exception
                        If pr_startupPath > "" Then daSharedUtility.AddLog("prf_getDataResult", "EXCEPTION", ex.Message, pr_startupPath)
                        vResultPart = Nothing
                    End Try
                    If Not vResultPart Is Nothing Then
                        vLenBefore = vAllByte.Length
                        ' Grows the buffer while keeping its contents. With 4096 bytes held and a
                        ' 2000-byte part, the array becomes 6096 long and the part fills indices
                        ' 4096 to 6095.
                        ReDim Preserve vAllByte(vLenBefore + vResultPart.Bytes.Length - 1)
                        For vIdx = 0 To vResultPart.Bytes.Length - 1
                            vAllByte(vIdx + vLenBefore) = vResultPart.Bytes(vIdx)
                        Next
                    End If
                Loop While Not vResultPart Is Nothing AndAlso vResultPart.ResultContinue
                ' A part that came back as Nothing means the data is incomplete. The bytes
                ' gathered so far are discarded and the method returns False.
                If vResultPart Is Nothing Then Return False
            End If
            If (pResult.ResultType = "DS") Then
                ' The object seeded from pResult is handed to the decompression routine together
                ' with the assembled bytes, and its return value replaces poutData.
                poutData = DA.Services.Interfaces.daMonitorFunctions.GetUncompressedDataSet(vAllByte, poutData)
            ElseIf (pResult.ResultType = "DT") Then
                poutData = DA.Services.Interfaces.daMonitorFunctions.GetUncompressedDataTable(vAllByte, poutData)
            Else
                Return False
            End If
            ' Late-bound call, since poutData is typed Object. Both DataSet and DataTable provide
            ' AcceptChanges, which marks every loaded row as unchanged so the result does not look
            ' like pending edits.
            poutData.AcceptChanges()
        Catch ex As Exception
            daSharedUtility.AddLog("prf_getDataResult", "EXCEPTION", ex.Message, pr_startupPath)
            Return False
        End Try

        ' Reached only after decompression and AcceptChanges have both completed.
        Return True
    End Function
End Class
