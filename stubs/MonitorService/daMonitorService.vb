' Stand-in for the maker's monitor and licence service (not its server): the operations of
' DAServicesInterfaces.Monitor's ICheckStabMonitorService that the program calls (through
' DAServices' daCheckStabMonitorClient from mdiCheckstab) kept in memory on this machine. Licence
' operations always refuse. Operations the program never calls answer with a fault.

<ServiceBehavior(InstanceContextMode:=InstanceContextMode.PerSession, ConcurrencyMode:=ConcurrencyMode.Multiple)>
Public Class daMonitorService
    Inherits daBaseService
    Implements ICheckStabMonitorService

    Private Shared ReadOnly pr_lock As New Object
    Private Shared ReadOnly pr_monitorData As New List(Of daMonitorData)
    Private Shared ReadOnly pr_deviceData As New Dictionary(Of String, daDeviceData)
    Private Shared ReadOnly pr_deviceModes As New Dictionary(Of String, String)

    ''' <summary>
    ''' A mode the service asks of a device (TOTESTMODE, TONORMAL), as the command line sets it.
    ''' </summary>
    Public Shared Sub SetRequestedMode(ByVal pSerial As String, ByVal pMode As String)
        SyncLock pr_lock
            pr_deviceModes(pSerial) = pMode
        End SyncLock
    End Sub

    Public Overrides Function StartSession() As Boolean
        Console.WriteLine("monitor: session started")
        Return True
    End Function

    Public Overrides Function EndSession() As Boolean
        Console.WriteLine("monitor: session ended")
        Return True
    End Function

#Region "monitor"

    Public Function SetMonitorData(ByVal pMonitorData() As daMonitorData, ByVal pDataKey As String) As Boolean Implements ICheckStabMonitorService.SetMonitorData
        If pMonitorData Is Nothing Then Return False
        SyncLock pr_lock
            For Each vItem In pMonitorData
                pr_monitorData.RemoveAll(Function(m) m.DeviceSerial = vItem.DeviceSerial)
                pr_monitorData.Add(vItem)
                Console.WriteLine("monitor: {0} {1} on {2} {3}", vItem.DeviceModel, vItem.DeviceSerial, vItem.DeviceIP, vItem.swFailure)
            Next
        End SyncLock
        Return True
    End Function

    Public Function GetMonitorData(ByVal pMaxRecords As Integer, ByVal pDetails As Boolean, ByVal pSerialNumber As String, ByVal pModel As String, ByVal pNation As String, ByVal pState As String, ByVal pCity As String, ByVal pCustomer As String, ByVal pDataKey As String) As DataTable Implements ICheckStabMonitorService.GetMonitorData
        Dim vTable As New DataTable("MonitorData")
        For Each vName In {"DeviceModel", "DeviceIP", "DeviceSerial", "DeviceTitle", "swFailure"}
            vTable.Columns.Add(vName, GetType(String))
        Next
        SyncLock pr_lock
            For Each vItem In pr_monitorData
                If (pSerialNumber = "" OrElse vItem.DeviceSerial = pSerialNumber) AndAlso (pModel = "" OrElse vItem.DeviceModel = pModel) Then
                    vTable.Rows.Add(vItem.DeviceModel, vItem.DeviceIP, vItem.DeviceSerial, vItem.DeviceTitle, vItem.swFailure)
                End If
                If pMaxRecords > 0 AndAlso vTable.Rows.Count >= pMaxRecords Then Exit For
            Next
        End SyncLock
        Return vTable
    End Function

    Public Function SetDeviceData(ByVal pDeviceData As daDeviceData, ByVal pDataKey As String) As Boolean Implements ICheckStabMonitorService.SetDeviceData
        If pDeviceData Is Nothing OrElse pDeviceData.DeviceSerial = "" Then Return False
        SyncLock pr_lock
            pr_deviceData(pDeviceData.DeviceSerial) = pDeviceData
        End SyncLock
        Console.WriteLine("monitor: device {0} probe {1}, MCO {2}, SAT {3}, MCL {4}", pDeviceData.DeviceSerial, pDeviceData.ProbeSerial, pDeviceData.DeviceMCOCount, pDeviceData.DeviceSATCount, pDeviceData.DeviceMCLCount)
        Return True
    End Function

    Public Function GetDeviceData(ByVal pSerialNumber As String, ByVal pDataKey As String) As DataTable Implements ICheckStabMonitorService.GetDeviceData
        Dim vTable As New DataTable("DeviceData")
        For Each vName In {"DeviceSerial", "ProbeSerial", "ProbeMCOCount", "ProbeSATCount", "ProbeMCLCount", "DeviceMCOCount", "DeviceSATCount", "DeviceMCLCount"}
            vTable.Columns.Add(vName, GetType(String))
        Next
        SyncLock pr_lock
            Dim vItem As daDeviceData = Nothing
            If pr_deviceData.TryGetValue(pSerialNumber, vItem) Then
                vTable.Rows.Add(vItem.DeviceSerial, vItem.ProbeSerial, vItem.ProbeMCOCount, vItem.ProbeSATCount, vItem.ProbeMCLCount, vItem.DeviceMCOCount, vItem.DeviceSATCount, vItem.DeviceMCLCount)
            End If
        End SyncLock
        Return vTable
    End Function

    Public Function GetDeviceMode(ByVal pDeviceSerial As String, ByVal pDataKey As String) As String Implements ICheckStabMonitorService.GetDeviceMode
        SyncLock pr_lock
            Dim vMode As String = ""
            pr_deviceModes.TryGetValue(pDeviceSerial, vMode)
            Return If(vMode, "")
        End SyncLock
    End Function

    Public Function SetDeviceMode(ByVal pDeviceSerial As String, ByVal pMode As String, ByVal pDataKey As String) As Boolean Implements ICheckStabMonitorService.SetDeviceMode
        SyncLock pr_lock
            pr_deviceModes(pDeviceSerial) = pMode
        End SyncLock
        Console.WriteLine("monitor: device {0} mode '{1}'", pDeviceSerial, pMode)
        Return True
    End Function

#End Region

#Region "licence: always refused"

    Private Shared Sub prs_refused(ByVal pOperation As String)
        Console.WriteLine("monitor: licence request {0} refused", pOperation)
    End Sub

    Public Function SetLicenseKey(ByVal pSerialNumber As String, ByVal pDataKey As String) As Integer Implements ICheckStabMonitorService.SetLicenseKey
        prs_refused("SetLicenseKey")
        Return 0
    End Function

    Public Function UpdateLicenseKey(ByVal pLicenseId As Integer, ByVal pSerialNumber As String, ByVal pDataKey As String) As Boolean Implements ICheckStabMonitorService.UpdateLicenseKey
        prs_refused("UpdateLicenseKey")
        Return False
    End Function

    Public Function SetLicense(ByVal pLicenseId As Integer, ByVal pLicenseType As String, ByVal pDeviceSerial As String, ByVal pCertification As String, ByVal pCertificationData As Date, ByVal pDataKey As String) As Boolean Implements ICheckStabMonitorService.SetLicense
        prs_refused("SetLicense")
        Return False
    End Function

    Public Function SetLicenseStatus(ByVal pLicenseId As Integer, ByVal pStatus As String, ByVal pDataKey As String) As Boolean Implements ICheckStabMonitorService.SetLicenseStatus
        prs_refused("SetLicenseStatus")
        Return False
    End Function

    Public Function SetLicenseData(ByVal pLicenseData As daLicenseData, ByVal pDataKey As String) As Boolean Implements ICheckStabMonitorService.SetLicenseData
        prs_refused("SetLicenseData")
        Return False
    End Function

    Public Function GetLicenseData(ByVal pLicenseID As Integer, ByVal pDataType As String, ByVal pDataIndex As Integer, ByVal pDataKey As String) As daLicenseData Implements ICheckStabMonitorService.GetLicenseData
        prs_refused("GetLicenseData")
        Return Nothing
    End Function

    Public Function GetLicenseDataCount(ByVal pLicenseID As Integer, ByVal pDataType As String, ByVal pDataKey As String) As Integer Implements ICheckStabMonitorService.GetLicenseDataCount
        prs_refused("GetLicenseDataCount")
        Return 0
    End Function

    Public Function GetLicenses(ByVal pStatus As String, ByVal pSerialNumber As String, ByVal pCertification As String, ByVal pStart As Date, ByVal pEnd As Date, ByVal pDataKey As String) As DataTable Implements ICheckStabMonitorService.GetLicenses
        prs_refused("GetLicenses")
        Return Nothing
    End Function

    Public Function GetResultLicenses(ByVal pSessionId As String, ByVal pStatus As String, ByVal pSerialNumber As String, ByVal pCertification As String, ByVal pStart As Date, ByVal pEnd As Date, ByVal pDataKey As String) As daResultData Implements ICheckStabMonitorService.GetResultLicenses
        prs_refused("GetResultLicenses")
        Return Nothing
    End Function

#End Region

#Region "not called by the program"

    Private Shared Function prf_notServed(ByVal pOperation As String) As FaultException(Of daException)
        Dim vFault As New daException With {.Code = "NOTSERVED", .Title = pOperation, .ExceptionMessage = pOperation & " is not served by this stand-in"}
        Return New FaultException(Of daException)(vFault, vFault.ExceptionMessage)
    End Function

    Public Function GetInstallation(ByVal pSerialNumber As String, ByVal pDataKey As String) As DataTable Implements ICheckStabMonitorService.GetInstallation
        Throw prf_notServed("GetInstallation")
    End Function

    Public Function SetInstallation(ByVal pSerialNumber As String, ByVal pCustomer As String, ByVal pNation As String, ByVal pState As String, ByVal pCity As String, ByVal pAddress As String, ByVal pDate As Date, ByVal pDataKey As String) As Boolean Implements ICheckStabMonitorService.SetInstallation
        Throw prf_notServed("SetInstallation")
    End Function

    Public Function GetInstallations(ByVal pCustomer As String, ByVal pNation As String, ByVal pState As String, ByVal pCity As String, ByVal pDataKey As String) As DataTable Implements ICheckStabMonitorService.GetInstallations
        Throw prf_notServed("GetInstallations")
    End Function

    Public Function GetCustomers(ByVal pCustomer As String, ByVal pNation As String, ByVal pState As String, ByVal pCity As String, ByVal pDataKey As String) As DataTable Implements ICheckStabMonitorService.GetCustomers
        Throw prf_notServed("GetCustomers")
    End Function

    Public Function GetResultInstallations(ByVal pSessionId As String, ByVal pCustomer As String, ByVal pNation As String, ByVal pState As String, ByVal pCity As String, ByVal pDataKey As String) As daResultData Implements ICheckStabMonitorService.GetResultInstallations
        Throw prf_notServed("GetResultInstallations")
    End Function

    Public Function GetResultCustomers(ByVal pSessionId As String, ByVal pCustomer As String, ByVal pNation As String, ByVal pState As String, ByVal pCity As String, ByVal pDataKey As String) As daResultData Implements ICheckStabMonitorService.GetResultCustomers
        Throw prf_notServed("GetResultCustomers")
    End Function

    Public Function GetResultDataContinue(ByVal pSessionId As String, ByVal pDataKey As String) As daResultDataContinue Implements ICheckStabMonitorService.GetResultDataContinue
        Throw prf_notServed("GetResultDataContinue")
    End Function

    Public Function ReadImgSize(ByVal pSessionId As String, ByVal pImgType As String, ByVal pDataKey As String) As Long Implements ICheckStabMonitorService.ReadImgSize
        Throw prf_notServed("ReadImgSize")
    End Function

    Public Function ReadImgOpen(ByVal pSessionId As String, ByVal pImgType As String, ByVal pDataKey As String) As Boolean Implements ICheckStabMonitorService.ReadImgOpen
        Throw prf_notServed("ReadImgOpen")
    End Function

    Public Function ReadImgBufferPart(ByVal pSessionId As String, ByVal pDataKey As String) As Byte() Implements ICheckStabMonitorService.ReadImgBufferPart
        Throw prf_notServed("ReadImgBufferPart")
    End Function

    Public Function ReadImgBufferLength(ByVal pSessionId As String, ByVal pDataKey As String) As Integer Implements ICheckStabMonitorService.ReadImgBufferLength
        Throw prf_notServed("ReadImgBufferLength")
    End Function

    Public Sub CloseReadImg(ByVal pSessionId As String, ByVal pDataKey As String) Implements ICheckStabMonitorService.CloseReadImg
        Throw prf_notServed("CloseReadImg")
    End Sub

#End Region

End Class
