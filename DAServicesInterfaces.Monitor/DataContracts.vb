' Data contract classes exchanged with the monitor service. Every field marked DataMember is
' serialized by the WCF DataContractSerializer, and unmarked types and fields are not part of the
' contract. Payload bytes travel either as whole arrays or as chunks with an index and a Boolean
' flag, as in daLicenseData, daResultData and daResultDataContinue.
Imports System.Runtime.Serialization

<DataContract>
Public Class daMonitorData
    <DataMember>
    Public DeviceModel As String
    <DataMember>
    Public DeviceIP As String
    <DataMember>
    Public DeviceSerial As String
    <DataMember>
    Public DeviceTitle As String
    <DataMember>
    Public swFailure As String
End Class
<DataContract>
Public Class daDeviceData
    <DataMember>
    Public DeviceSerial As String
    <DataMember>
    Public ProbeSerial As String
    <DataMember>
    Public ProbeLife As Int16
    <DataMember>
    Public ProbeDate As Date
    <DataMember>
    Public ProbeCalibrationValidity As Boolean
    <DataMember>
    Public ProbeCalibrationDate As Date
    <DataMember>
    Public ProbeCalibrationEnd As Date
    <DataMember>
    Public ProbeMCLCount As Integer
    <DataMember>
    Public ProbeMCOCount As Integer
    <DataMember>
    Public ProbeSATCount As Integer
    <DataMember>
    Public DeviceMCLCount As Integer
    <DataMember>
    Public DeviceMCOCount As Integer
    <DataMember>
    Public DeviceSATCount As Integer
End Class
<DataContract>
Public Class daLicenseData
    <DataMember>
    Public LicenseId As Integer
    <DataMember>
    Public DataIndex As Integer
    <DataMember>
    Public DataChunk As Byte()
    <DataMember>
    Public DataType As String
    <DataMember>
    Public DataContinue As Boolean
End Class
<DataContract>
Public Class daException
    <DataMember>
    Public Code As String
    <DataMember>
    Public Title As String
    <DataMember>
    Public ExceptionMessage As String
    <DataMember>
    Public InnerException As String
End Class
<DataContract>
Public Class daResultData
    <DataMember>
    Public ResultContinue As Boolean
    ''' <summary>
    ''' A DataTable member serializes only when its TableName is set, and an unnamed table makes
    ''' serialization fail.
    ''' </summary>
    <DataMember>
    Public ResultDT As DataTable
    <DataMember>
    Public ResultDS As DataSet
    <DataMember>
    Public ResultType As String
    <DataMember>
    Public Bytes() As Byte
End Class
<DataContract>
Public Class daResultDataContinue
    <DataMember>
    Public ResultContinue As Boolean
    <DataMember>
    Public Bytes() As Byte
End Class
Public Class daResultDataRepository
    Public Index As Integer
    Public Bytes() As Byte
End Class
