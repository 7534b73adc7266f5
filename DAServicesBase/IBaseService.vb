Imports System.ServiceModel

''' <summary>
''' Session part of every service contract: StartSession is the only initiating operation, so a
''' client calls it first; EndSession closes the session.
''' </summary>
<ServiceContract(SessionMode:=SessionMode.Required)> _
Public Interface IBaseService
    <OperationContract(IsOneWay:=False, IsInitiating:=True, IsTerminating:=False)> Function StartSession() As Boolean
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=True)> Function EndSession() As Boolean
End Interface
