' Defines a protocol layer that builds messages to send and reads messages received on a channel.
' Messages to send come from GetTxMsg as text or from GetTxBinary as bytes. Received data is
' checked by IsRxMsgOk and decoded by ParseRxMsg. Each of these returns extra results through
' ByRef out arguments. The flag members use Integer arrays from GetTxFlags to decide whether a
' command may be sent.
Namespace Interfaces
Public Interface daStdProtocolInterface
    Property Trace As Integer
    Property TracePath As String
    ReadOnly Property ProtocolType As String
    Function ReadType() As String
    ReadOnly Property MaxRxBufferCount As Integer
    Function MaxTxOnError(ByVal pTxCommand As String) As Integer
    Function NewStdProtocol() As Interfaces.daStdProtocolInterface
    Function NewProtocolData() As Interfaces.daStdDataCommInterface
    ReadOnly Property ProtocolData() As Interfaces.daStdDataCommInterface
    Function IsRxToSave(pMsgId As String) As Boolean
    Function IsNullRxEnabled() As Boolean
    ''' <summary>
    ''' Gets the last command sent, a receive status and the raw data. It returns the accepted
    ''' message and a waiting value through ByRef Object arguments.
    ''' </summary>
    Function IsRxMsgOk(ByVal pLastTxCommand As String, _
                       ByVal pRxStatus As String, _
                       ByVal pRx As Object, _
                       ByRef poutRxMsg As Object, _
                       ByRef poutWaiting As Object) As Boolean
    ''' <summary>
    ''' Returns many results at once through ByRef arguments: a message ID and data, an index and a
    ''' status for more data, a next command with a wait value, and an error text.
    ''' </summary>
    Function ParseRxMsg(ByVal pLastTxCommand As String, _
                        ByVal pRxStatus As String, _
                        ByVal pRxMsg As Object, _
                        ByRef poutMsgID As String, _
                        ByRef poutMsgData As Object, _
                        ByRef poutMoreDataIndex As Integer, _
                        ByRef poutMoreRxMsgStatus As String, _
                        ByRef poutTxCommand As String, _
                        ByRef poutTxWait As Integer, _
                        ByRef poutRxError As String) As Boolean
    Function GetResetErrorMsg() As Object
    ''' <summary>
    ''' Besides the message text, a follow-up command is returned through poutMoreTxCommand.
    ''' </summary>
    Function GetTxMsg(ByVal pTxCommand As String, _
                      ByRef pTxData As daStdDataCommInterface, _
                      ByRef poutTxMsg As String, _
                      ByRef poutMoreTxCommand As String) As String
    ''' <summary>
    ''' A receive status is returned through poutRxStatus along with the bytes.
    ''' </summary>
    Function GetTxBinary(ByVal pTxCommand As String, _
                         ByRef pTxData As daStdDataCommInterface, _
                         ByRef poutRxStatus As String) As Byte()
    Function GetTxFlags(pTxData As daStdDataCommInterface) As Integer()
    ''' <summary>
    ''' Changes the flag value passed ByRef for the given flags index and command flag.
    ''' </summary>
    Sub SetTxFlagAvailable(ByRef poutFlags As Integer, ByVal pFlagsIndex As Int16, ByVal pTxFlag As Integer, pTxData As daStdDataCommInterface)
    Function IsTxCmdAvailable(pTxCommand As String, pFlagsIndex As Int16, pTxFlag As Integer, pTxData As daStdDataCommInterface) As Boolean
    ''' <summary>
    ''' Int32 is the same type as Integer, so the array returned by GetTxFlags can be passed here
    ''' directly.
    ''' </summary>
    Function IsTxCmdEnabled(pTxCommand As String, pFlags() As Int32) As Boolean
    Sub CommReset()
    Sub SendAgainOnError(pTxCommand As String, pRxStatus As String)
End Interface
End Namespace
