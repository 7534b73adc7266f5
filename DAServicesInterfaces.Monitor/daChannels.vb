' Builds a client proxy for the monitor service over net.tcp with message-level security,
' optionally with Windows credentials and custom timeouts.
Imports System.ServiceModel

Public Class daChannels
    Public Shared Function GetNetTcpDAClient(pServiceUrl As String, pUsername As String, pPassword As String, Optional pSendMinutesTimeout As Int16 = 0, Optional pReceiveMinutesTimeout As Int16 = 0) As ICheckStabMonitorService
        Dim mNetTcp As New System.ServiceModel.NetTcpBinding(SecurityMode.Message)

        ' VB string comparison treats Nothing as empty, so Windows credentials are set only for a
        ' non-empty user name.
        If pUsername > "" Then mNetTcp.Security.Message.ClientCredentialType = System.ServiceModel.MessageCredentialType.Windows

        'Crea l'indirizzo del servzio
        Dim addr As New EndpointAddress(pServiceUrl)
        ' Zero or a negative value keeps the binding's default timeout; otherwise the value is
        ' taken as minutes, so 90 gives 1 hour 30 minutes.
        If pSendMinutesTimeout > 0 Then mNetTcp.SendTimeout = New TimeSpan(0, pSendMinutesTimeout, 0)
        If pReceiveMinutesTimeout > 0 Then mNetTcp.ReceiveTimeout = New TimeSpan(0, pReceiveMinutesTimeout, 0)
        'Crea  una fabbrica di canali
        Dim mChannelFactory As New System.ServiceModel.ChannelFactory(Of DA.Services.Interfaces.ICheckStabMonitorService)(mNetTcp)
        If pUsername > "" Then
            mChannelFactory.Credentials.Windows.ClientCredential.UserName = pUsername
            mChannelFactory.Credentials.Windows.ClientCredential.Password = pPassword
        End If

        Dim mChannel As ICheckStabMonitorService = mChannelFactory.CreateChannel(addr)
        ' The factory is not returned to the caller, so closing the channel aborts the factory to
        ' release its resources.
        AddHandler DirectCast(mChannel, ICommunicationObject).Closed, Sub(s, e) mChannelFactory.Abort()
        Return mChannel
    End Function
End Class
