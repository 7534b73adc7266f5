' WCF contract for querying a temperature device within a session: connection state, the latest
' reading, and a sharing flag that can be read and set, on top of the inherited IBaseService
' operations.
Imports DA.Interfaces
Imports DA.Services.Base
Imports System.ServiceModel
Imports System.Net.Security

<ServiceContract(SessionMode:=SessionMode.Required, ProtectionLevel:=ProtectionLevel.Sign)> _
Public Interface ITemp70Service
    Inherits IBaseService
    ''' <summary>
    ''' IsInitiating:=False means none of these calls can open the session, so a session must
    ''' already have been started by an initiating operation.
    ''' </summary>
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False)> <FaultContract(GetType(daException))> Function IsTemp70Connected() As Boolean
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False)> <FaultContract(GetType(daException))> Function GetLastTemperature() As daTemperature
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False)> <FaultContract(GetType(daException))> Function IsTemp70Shared() As Boolean
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False)> <FaultContract(GetType(daException))> Sub SetTemp70Sharing(pShared As Boolean)
End Interface
