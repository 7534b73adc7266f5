' Describes a protocol that serves several numbered channels. Registered channels are read by
' count and by index. WaitChannelSend returns a channel, an ID and a message through ByRef
' arguments. Those message objects are passed to the execute, abort and end action members.
Namespace Interfaces
Public Interface daStdMultiChannelProtocolInterface
    ReadOnly Property ProtocolType As String
    Sub ScheduleTask()
    Function NewMultiChannelProtocol() As Interfaces.daStdMultiChannelProtocolInterface
    Function RegisteredChannelsCount() As Integer
    Function RegisteredChannel(ByVal pIndex As Integer) As Integer
    ''' <summary>
    ''' The Boolean result comes with the channel, ID and message set through the three ByRef
    ''' arguments.
    ''' </summary>
    Function WaitChannelSend(ByRef poutChannel As Integer, ByRef poutID As String, ByRef poutMsg As Interfaces.daStdThreadDataCommInterface) As Boolean
    Function ExecuteActionTask(ByVal pMsg As Interfaces.daStdThreadDataCommInterface) As Boolean
    Sub AbortActionTask(ByVal pMsg As Interfaces.daStdThreadDataCommInterface)
    Sub EndActionTask(ByVal pMsg As Interfaces.daStdThreadDataCommInterface)
    Sub ChannelError(ByVal pChannel As Integer)
    Function NewReceiveDataTask(ByVal pChannel As Integer, ByVal pID As String) As Interfaces.daStdThreadDataCommInterface
End Interface
End Namespace
