' Holds the client end of a session contract. The constructor asks the derived class for the
' channel and then lets it initialise, and StartSession opens the session on that channel.
' Failures go to the shared daily log only when a startup path was given, and StartSession reports
' them as False.
Imports System.ServiceModel

''' <summary>
''' Client side: the derived class builds its channel in prf_getService. No exception reaches the
''' caller; a channel that cannot be built leaves pr_service Nothing.
''' </summary>
Public MustInherit Class daBaseServiceClient
    Protected pr_service As IBaseService
    Protected pr_startupPath As String
    Protected pr_username As String
    Protected pr_password As String

    Sub New(ByVal pStartUpPath As String, ByVal pServiceUrl As String, ByVal pUsername As String, ByVal pPassword As String)
        pr_startupPath = pStartUpPath
        pr_username = pUsername
        pr_password = pPassword
        Try
            pr_service = prf_getService(pServiceUrl)
            ' Runs after pr_service is set, so the derived class can use the channel; if this
            ' throws, the built channel is discarded too.
            prf_initService()
        Catch ex As Exception
            ' A Nothing or empty path is not greater than "", so nothing is logged then.
            If pr_startupPath > "" Then daSharedUtility.AddLog("New", "EXCEPTION", ex.Message, pr_startupPath)
            pr_service = Nothing
        End Try
    End Sub

    Protected MustOverride Function prf_getService(ByVal pServiceUrl As String) As IBaseService
    Protected MustOverride Sub prf_initService()

    Public Function StartSession() As Boolean
        If pr_service Is Nothing Then Return False
        Try
            Return pr_service.StartSession()
        Catch ex As CommunicationException
            If pr_startupPath > "" Then daSharedUtility.AddLog("StartSession", "COMMUNICATION EXCEPTION", ex.Message, pr_startupPath)
        Catch ex As Exception
            If pr_startupPath > "" Then daSharedUtility.AddLog("StartSession", "EXCEPTION", ex.Message, pr_startupPath)
        End Try
        Return False
    End Function
End Class
