' Builds a client proxy for the temperature service over NetTcpBinding, aimed at the given URL,
' with optional send and receive timeouts given in whole minutes.
Imports DA.Interfaces
Imports DA.Services.Base
Imports System.ServiceModel
Imports System.Net.Security

Public Class daChannels
    Public Shared Function GetNetTcpDAClient(pServiceUrl As String, Optional pSendMinutesTimeout As Short = 0, Optional pReceiveMinutesTimeout As Short = 0) As ITemp70Service
        Dim Binding As New NetTcpBinding
        Dim EndPointAddress As New EndpointAddress(pServiceUrl)

        ' Only positive values take effect, so 5 gives 00:05:00, while 0 or a negative value keeps
        ' the binding's default timeout.
        If pSendMinutesTimeout > 0 Then Binding.SendTimeout = New TimeSpan(0, pSendMinutesTimeout, 0)
        If pReceiveMinutesTimeout > 0 Then Binding.ReceiveTimeout = New TimeSpan(0, pReceiveMinutesTimeout, 0)

        Dim chanellFactory As New ChannelFactory(Of ITemp70Service)(Binding)
        GetNetTcpDAClient = chanellFactory.CreateChannel(EndPointAddress)
    End Function

End Class
