' Adds a thread body method to the shared parameter store contract.
Namespace Interfaces
Public Interface daStdThreadDataCommInterface
    Inherits Interfaces.daStdDataCommInterface
    Sub DataGestThread()
End Interface
End Namespace
