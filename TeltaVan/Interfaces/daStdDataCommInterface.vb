' Defines a store of named parameters whose values are set and read as Object. It also has members
' to copy another store into this one and to create a new store.
Namespace Interfaces
Public Interface daStdDataCommInterface
    ReadOnly Property DevCommType As String
    Function IsParameter(pParameter As String) As Boolean
    Sub SetParameter(pParameter As String, pData As Object, pTxRequest As Boolean)
    Function GetParameter(pParameter As String, pTxRequest As Boolean) As Object
    Sub Copy(pStdDataComm As daStdDataCommInterface)
    Function NewDataComm() As daStdDataCommInterface
End Interface
End Namespace
