' Adds a channel to the shared parameter contract that can be opened, closed, read and written.
' Through its events, handlers report back in ByRef Boolean arguments that tell the raiser whether
' to throw, reset or close.
Namespace Interfaces
Public Interface daStdCommInterface
    Inherits Interfaces.daStdDataCommInterface
    Property Trace As Integer
    Property TracePath As String
    Function IsOpened() As Boolean
    Function IsBusy() As Boolean
    Event OnComm()
    Event OnCommRemoteClose(ByRef poutThrow As Boolean, ByRef poutCommReset As Boolean, ByRef poutCommClose As Boolean)
    Sub Close()
    Sub Open()
    Function Read() As Object
    ReadOnly Property ReadType() As String
    Sub Write(ByVal pTxCommand As String)
    Sub Write(ByVal pTx() As Byte)
    Sub CommError()
    Sub CommReset()
    Function NewComm() As Interfaces.daStdCommInterface
    ''' <summary>
    ''' Returns the protocol object that belongs to this channel.
    ''' </summary>
    Function GetProtocol() As Interfaces.daStdProtocolInterface
End Interface
End Namespace
