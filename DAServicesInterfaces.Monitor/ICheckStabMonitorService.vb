' Declares the WCF service contract through which clients query and update device monitoring
' records, device modes, licenses, installations and customers, and read image data. The interface
' extends IBaseService, so a client proxy for it also carries the inherited operations. Every
' operation here is request-reply, declares daException as its fault, and has pDataKey as its
' final argument. Search results come either as a whole DataTable or, through the GetResult
' methods, as a daResultData tied to a caller-supplied pSessionId, and the image reads are tied to
' a pSessionId in the same way.
Imports System.ServiceModel
Imports DA.Services.Base
''' <summary>
''' SessionMode.Required means the service can only be exposed on a binding that supports sessions,
''' such as net.tcp or wsHttp with reliable or secure sessions. Sign protects messages against
''' tampering but does not encrypt them.
''' </summary>
<ServiceContract(SessionMode:=SessionMode.Required, ProtectionLevel:=Net.Security.ProtectionLevel.Sign)> _
Public Interface ICheckStabMonitorService
    Inherits IBaseService
    ''' <summary>
    ''' No operation in this interface sets IsInitiating to true, so none of them can open the
    ''' session; it must already be open before any of them is called. pMaxRecords is passed as a
    ''' plain Int32, and the contract sets no range on it. A returned DataTable travels as XML,
    ''' which fails to serialize unless the table has a TableName.
    ''' </summary>
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function GetMonitorData(ByVal pMaxRecords As Int32, ByVal pDetails As Boolean, ByVal pSerialNumber As String, ByVal pModel As String, ByVal pNation As String, ByVal pState As String, ByVal pCity As String, ByVal pCustomer As String, ByVal pDataKey As String) As DataTable
    ''' <summary>
    ''' The FaultContract makes a service-side daException reach the client as a typed
    ''' FaultException(Of daException) instead of a generic fault.
    ''' </summary>
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function SetMonitorData(ByVal pMonitorData() As daMonitorData, ByVal pDataKey As String) As Boolean
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function GetDeviceData(ByVal pSerialNumber As String, ByVal pDataKey As String) As DataTable
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function SetDeviceData(ByVal pDeviceData As daDeviceData, ByVal pDataKey As String) As Boolean
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function GetDeviceMode(ByVal pDeviceSerial As String, ByVal pDataKey As String) As String
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function SetDeviceMode(ByVal pDeviceSerial As String, ByVal pMode As String, ByVal pDataKey As String) As Boolean
    ''' <summary>
    ''' This returns an Int32, the same type that UpdateLicenseKey, SetLicense, SetLicenseStatus and
    ''' GetLicenseData take as their license id.
    ''' </summary>
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function SetLicenseKey(ByVal pSerialNumber As String, ByVal pDataKey As String) As Int32
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function UpdateLicenseKey(ByVal pLicenseId As Int32, ByVal pSerialNumber As String, ByVal pDataKey As String) As Boolean
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function SetLicense(ByVal pLicenseId As Int32, ByVal pLicenseType As String, ByVal pDeviceSerial As String, ByVal pCertification As String, ByVal pCertificationData As DateTime, ByVal pDataKey As String) As Boolean
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function SetLicenseStatus(ByVal pLicenseId As Int32, ByVal pStatus As String, ByVal pDataKey As String) As Boolean
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function SetLicenseData(ByVal pLicenseData As daLicenseData, ByVal pDataKey As String) As Boolean
    ''' <summary>
    ''' This takes the same license id and data type as GetLicenseDataCount plus an index, so a
    ''' client can read items one at a time, and the contract puts no bounds on that index.
    ''' </summary>
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function GetLicenseData(ByVal pLicenseID As Int32, ByVal pDataType As String, ByVal pDataIndex As Int32, ByVal pDataKey As String) As daLicenseData
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function GetLicenseDataCount(ByVal pLicenseID As Int32, ByVal pDataType As String, ByVal pDataKey As String) As Int32
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function GetInstallation(ByVal pSerialNumber As String, ByVal pDataKey As String) As DataTable
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function SetInstallation(ByVal pSerialNumber As String, ByVal pCustomer As String, ByVal pNation As String, ByVal pState As String, ByVal pCity As String, ByVal pAddress As String, ByVal pDate As DateTime, ByVal pDataKey As String) As Boolean
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function GetLicenses(ByVal pStatus As String, ByVal pSerialNumber As String, ByVal pCertification As String, ByVal pStart As DateTime, ByVal pEnd As DateTime, ByVal pDataKey As String) As DataTable
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function GetInstallations(ByVal pCustomer As String, ByVal pNation As String, ByVal pState As String, ByVal pCity As String, ByVal pDataKey As String) As DataTable
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function GetCustomers(ByVal pCustomer As String, ByVal pNation As String, ByVal pState As String, ByVal pCity As String, ByVal pDataKey As String) As DataTable
    ''' <summary>
    ''' This uses the same filters as GetLicenses but adds pSessionId and returns a daResultData
    ''' instead of a DataTable.
    ''' </summary>
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function GetResultLicenses(ByVal pSessionId As String, ByVal pStatus As String, ByVal pSerialNumber As String, ByVal pCertification As String, ByVal pStart As DateTime, ByVal pEnd As DateTime, ByVal pDataKey As String) As daResultData
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function GetResultInstallations(ByVal pSessionId As String, ByVal pCustomer As String, ByVal pNation As String, ByVal pState As String, ByVal pCity As String, ByVal pDataKey As String) As daResultData
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function GetResultCustomers(ByVal pSessionId As String, ByVal pCustomer As String, ByVal pNation As String, ByVal pState As String, ByVal pCity As String, ByVal pDataKey As String) As daResultData
    ''' <summary>
    ''' Only pSessionId and pDataKey are passed here, with no filters, so whatever this call returns
    ''' can be linked to an earlier GetResult call only through the session id.
    ''' </summary>
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function GetResultDataContinue(ByVal pSessionId As String, ByVal pDataKey As String) As daResultDataContinue
    ''' <summary>
    ''' The size comes back as an Int64, while ReadImgBufferLength returns an Int32, so a single
    ''' buffer length cannot exceed the Int32 range.
    ''' </summary>
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function ReadImgSize(ByVal pSessionId As String, ByVal pImgType As String, ByVal pDataKey As String) As Int64
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function ReadImgOpen(ByVal pSessionId As String, ByVal pImgType As String, ByVal pDataKey As String) As Boolean
    ''' <summary>
    ''' A returned byte array must fit within the binding's message and array size quotas, or the
    ''' call fails.
    ''' </summary>
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function ReadImgBufferPart(ByVal pSessionId As String, ByVal pDataKey As String) As Byte()
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Function ReadImgBufferLength(ByVal pSessionId As String, ByVal pDataKey As String) As Int32
    ''' <summary>
    ''' IsTerminating is false, so this call does not end the WCF session, and the contract enforces
    ''' no order among the ReadImg calls.
    ''' </summary>
    <OperationContract(IsOneWay:=False, IsInitiating:=False, IsTerminating:=False), FaultContract(GetType(daException))> _
    Sub CloseReadImg(ByVal pSessionId As String, ByVal pDataKey As String)
End Interface
