' One entry point runs a named action for a single channel of a multi-channel protocol. It gets a
' message, an index, argument text and a data object, and returns a Boolean result.
Namespace Interfaces
Public Interface daStdTaskInterface
    Function Execute(ByVal pTaskProtocol As Interfaces.daStdMultiChannelProtocolInterface, _
                     ByVal pChannel As Integer, _
                     ByVal pChannelId As String, _
                     ByVal pAction As String, _
                     ByVal pMsg As String, _
                     ByVal pIndex As Integer, _
                     ByVal pArgs As String, _
                     ByVal pData As Interfaces.daStdDataCommInterface) As Boolean
End Interface
End Namespace
