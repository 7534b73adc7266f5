' Wraps a WCF channel to a temperature-device service in a client class: the channel comes from
' daChannels through the prf_getService override, and each public method casts the stored service
' to ITemp70Service and makes one remote call. Failures become plain return values. Exceptions are
' caught in a fixed order (typed service faults, then communication errors, then anything else),
' logged only when a startup path is set, and reported through a ByRef message string where the
' method has one. Each call path clears the session id, whether the call succeeds or fails.
Imports System.ServiceModel
Imports DA.Services.Base
Imports DA.Services.Interfaces

Namespace Global.DA.Services
Public Class daTemp70Client
    Inherits daBaseServiceClient

    Private pr_sessionId As String
    Private pr_isConnected As Boolean
    Private pr_lastSessionId As String

#Region "constructors"


    ''' <summary>
    ''' Empty strings fill the base constructor's last two arguments; the service channel itself is
    ''' created by the prf_getService override.
    ''' </summary>
    Sub New(pStartUpPath As String, pServiceUrl As String)
        MyBase.New(pStartUpPath, pServiceUrl, "", "")
    End Sub

    ''' <summary>
    ''' Clears the session id before building the channel, so a new channel never carries an old id.
    ''' The returned object must also implement ITemp70Service, because every method below casts to
    ''' it.
    ''' </summary>
    Protected Overrides Function prf_getService(pServiceUrl As String) As IBaseService
        pr_sessionId = ""
        Return daChannels.GetNetTcpDAClient(pServiceUrl, 2, 2)
    End Function

    ''' <summary>
    ''' No extra setup is done once the channel exists.
    ''' </summary>
    Protected Overrides Sub prf_initService()
    End Sub

#End Region


#Region "properties"

    Public ReadOnly Property SessionId As String
        Get
            Return pr_sessionId
        End Get
    End Property

#End Region


#Region "methods"

    ''' <summary>
    ''' Forwards to the shared logger with this client's startup path, so callers need not supply
    ''' it.
    ''' </summary>
    Public Overloads Sub AddLog(pSource As String, pSubject As String, pMessage As String)
        daSharedUtility.AddLog(pSource, pSubject, pMessage, pr_startupPath)
    End Sub

    ''' <summary>
    ''' Returns the service's answer, or False when there is no service or the call throws. Failures
    ''' are logged, but no error text reaches the caller.
    ''' </summary>
    Public Function EndSession() As Boolean
        Dim lret As Boolean
        If pr_service IsNot Nothing Then
            Try
                lret = CType(pr_service, ITemp70Service).EndSession()
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("EndSession", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                lret = False
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("EndSession", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                lret = False
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("EndSession", "EXCEPTION", ex.Message, pr_startupPath)
                lret = False
            End Try
            pr_sessionId = ""
            Return lret
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A CommunicationException yields False with "no service". A service fault yields False with
    ''' "exception: " plus the fault message. Callers can only tell a failed call from a device that
    ''' reports itself disconnected by checking poutErrorMsg.
    ''' </summary>
    Public Function IsDeviceConnected(ByRef poutErrorMsg As String) As Boolean
        poutErrorMsg = ""
        Dim lret As Boolean
        If pr_service IsNot Nothing Then
            Try
                lret = CType(pr_service, ITemp70Service).IsTemp70Connected()
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("IsDeviceConnected", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                poutErrorMsg = "exception: " & ex.Message
                lret = False
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("IsDeviceConnected", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                ' Communication failures use the same text as a missing service, so the caller
                ' sees a single "no service" case for both.
                poutErrorMsg = "no service"
                lret = False
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("IsDeviceConnected", "EXCEPTION", ex.Message, pr_startupPath)
                poutErrorMsg = "exception: " & ex.Message
                lret = False
            End Try
            pr_sessionId = ""
            Return lret
        Else
            poutErrorMsg = "no service"
            Return False
        End If
    End Function

    Public Function GetLastTemperature(ByRef poutErrorMsg As String) As daTemperature
        poutErrorMsg = ""
        Dim lret As daTemperature
        If pr_service IsNot Nothing Then
            ' Starts as Nothing, so any caught exception leaves the result Nothing. Callers must
            ' test for Nothing as well as reading poutErrorMsg.
            lret = Nothing
            Try
                lret = CType(pr_service, ITemp70Service).GetLastTemperature()
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetLastTemperature", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                poutErrorMsg = "exception: " & ex.Message
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetLastTemperature", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                poutErrorMsg = "no service"
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("GetLastTemperature", "EXCEPTION", ex.Message, pr_startupPath)
                poutErrorMsg = "exception: " & ex.Message
            End Try
            pr_sessionId = ""
            Return lret
        Else
            poutErrorMsg = "no service"
            Return Nothing
        End If
    End Function

    Public Function IsDeviceShared(ByRef poutErrorMsg As String) As Boolean
        poutErrorMsg = ""
        Dim lret As Boolean
        If pr_service IsNot Nothing Then
            Try
                lret = CType(pr_service, ITemp70Service).IsTemp70Shared()
            Catch ex As FaultException(Of daException)
                If pr_startupPath > "" Then daSharedUtility.AddLog("IsDeviceShared", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                poutErrorMsg = "exception: " & ex.Message
                lret = False
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("IsDeviceShared", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                poutErrorMsg = "no service"
                lret = False
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("IsDeviceShared", "EXCEPTION", ex.Message, pr_startupPath)
                poutErrorMsg = "exception: " & ex.Message
                lret = False
            End Try
            pr_sessionId = ""
            Return lret
        Else
            poutErrorMsg = "no service"
            Return False
        End If
    End Function

    ''' <summary>
    ''' The remote call returns no value, so success only means it completed without throwing. lret
    ''' becomes True only after the call returns.
    ''' </summary>
    Public Function SetDeviceSharing(pShared As Boolean, ByRef poutErrorMsg As String) As Boolean
        poutErrorMsg = ""
        Dim lret As Boolean
        If pr_service IsNot Nothing Then
            Try
                CType(pr_service, ITemp70Service).SetTemp70Sharing(pShared)
                lret = True
            Catch ex As FaultException(Of daException)
                ' The log source here is the service operation name, SetTemp70Sharing, rather than
                ' this method's own name.
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetTemp70Sharing", "SERVICE EXCEPTION", ex.Message, pr_startupPath)
                poutErrorMsg = "exception: " & ex.Message
                lret = False
            Catch ex As CommunicationException
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetTemp70Sharing", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
                poutErrorMsg = "no service"
                lret = False
            Catch ex As Exception
                If pr_startupPath > "" Then daSharedUtility.AddLog("SetTemp70Sharing", "EXCEPTION", ex.Message, pr_startupPath)
                poutErrorMsg = "exception: " & ex.Message
                lret = False
            End Try
            pr_sessionId = ""
            Return lret
        Else
            poutErrorMsg = "no service"
            Return False
        End If
    End Function
#End Region

End Class
End Namespace
