' Defines two data carriers for the daStdDataCommInterface contract, in which values are read and
' written by string parameter name. daDAQCommStatus keeps four strings under fixed names.
' daDAQRainbowData holds two configurations, a status and an analysis object, and sends each
' parameter name to the first of them that recognizes it. The pTxRequest flag chooses between the
' requested and the current configuration. An unknown name raises an ApplicationException whose
' message starts with DevCommType, and conversion failures are wrapped around the original
' exception.
Option Explicit On
Option Strict On

Imports TeltaVan.Devices.daDevice
Imports TeltaVan.Types.daDevice.daDeviceError
Imports TeltaVan.Utility
Imports TeltaVan.Types
Imports TeltaVan.Interfaces
Imports TeltaVan.Configuration.daDeviceConfiguration

Namespace Devices

    Namespace Data
Public Class daDAQCommStatus
    Implements daStdDataCommInterface

    ''' <summary>
    ''' All four values start as empty strings, so GetParameter returns "" for any recognized name
    ''' that has not been set or copied yet.
    ''' </summary>
    Protected pr_event As String = ""
    Protected pr_status As String = ""
    Protected pr_data1 As String = ""
    Protected pr_data2 As String = ""

#Region "NewDev"
    ''' <summary>
    ''' Copies only the names the source reports through IsParameter, so values the source lacks
    ''' keep their old contents. A Nothing source leaves the object unchanged.
    ''' </summary>
    Public Sub Copy(ByVal pStdDataComm As daStdDataCommInterface) Implements Interfaces.daStdDataCommInterface.Copy
        If pStdDataComm Is Nothing Then Return
        Try
            ' The source is read with pTxRequest False, so an aggregate source gives its current
            ' values, not its requested ones.
            If pStdDataComm.IsParameter("DAQCOMMSTATUS") Then pr_status = CStr(pStdDataComm.GetParameter("DAQCOMMSTATUS", False))
            If pStdDataComm.IsParameter("DAQCOMMEVENT") Then pr_event = CStr(pStdDataComm.GetParameter("DAQCOMMEVENT", False))
            If pStdDataComm.IsParameter("DAQCOMMDATA1") Then pr_data1 = CStr(pStdDataComm.GetParameter("DAQCOMMDATA1", False))
            If pStdDataComm.IsParameter("DAQCOMMDATA2") Then pr_data2 = CStr(pStdDataComm.GetParameter("DAQCOMMDATA2", False))

        Catch ex As Exception
            Throw New ApplicationException(DevCommType & "::: Copy ::: Catched Error", ex)
        End Try
    End Sub

    Public ReadOnly Property DevCommType() As String Implements Interfaces.daStdDataCommInterface.DevCommType
        Get
            Return "daDAQCommStatus"
        End Get
    End Property

    Public Function GetParameter(ByVal pParameter As String, ByVal pTxRequest As Boolean) As Object Implements Interfaces.daStdDataCommInterface.GetParameter

        ' Names are matched exactly and case-sensitively, because Option Compare is left at its
        ' Binary default.
        If pParameter = "DAQCOMMSTATUS" Then Return pr_status
        If pParameter = "DAQCOMMEVENT" Then Return pr_event
        If pParameter = "DAQCOMMDATA1" Then Return pr_data1
        If pParameter = "DAQCOMMDATA2" Then Return pr_data2

        Throw New ApplicationException(DevCommType & "::: GetParameter ::: Parameter Name:" & pParameter)
    End Function

    Public Function IsParameter(ByVal pParameter As String) As Boolean Implements Interfaces.daStdDataCommInterface.IsParameter
        If pParameter = "DAQCOMMSTATUS" Then Return True
        If pParameter = "DAQCOMMEVENT" Then Return True
        If pParameter = "DAQCOMMDATA1" Then Return True
        If pParameter = "DAQCOMMDATA2" Then Return True

        Return False
    End Function

    Public Function NewDataComm() As daStdDataCommInterface Implements Interfaces.daStdDataCommInterface.NewDataComm
        ' Returns a new empty instance, not a copy; call Copy on the result to duplicate an
        ' existing one.
        Return New daDAQCommStatus
    End Function

    Public Sub SetParameter(ByVal pParameter As String, ByVal pData As Object, ByVal pTxRequest As Boolean) Implements Interfaces.daStdDataCommInterface.SetParameter

        Try
            ' In a single-line If, both the assignment and Return belong to the Then part, so
            ' control goes on to the next check only when the name does not match.
            If pParameter = "DAQCOMMSTATUS" Then pr_status = CStr(pData) : Return
            If pParameter = "DAQCOMMEVENT" Then pr_event = CStr(pData) : Return
            If pParameter = "DAQCOMMDATA1" Then pr_data1 = CStr(pData) : Return
            If pParameter = "DAQCOMMDATA2" Then pr_data2 = CStr(pData) : Return
        Catch ex As Exception
            ' Builds the error text in a nested Try, so data that cannot be turned into a string
            ' shows as "[Object]" and the outer exception is still thrown.
            Dim st As String
            Try
                st = CStr(pData)
            Catch exx As Exception
                st = "[Object]"
            End Try
            Throw New ApplicationException(DevCommType & "::: SetParameter ::: Parameter Name:" & pParameter & " - Data: " & st, ex)
        End Try
        ' Reached only when no name matched, so unknown names fail instead of being ignored.
        Throw New ApplicationException(DevCommType & "::: SetParameter ::: Parameter Name:" & pParameter)
    End Sub

#End Region

End Class

Public Class daDAQRainbowData
    Implements daStdDataCommInterface

    ''' <summary>
    ''' Each instance creates and owns its own inner objects; the current and requested
    ''' configurations are separate objects of the same type.
    ''' </summary>
    Protected pr_configurazioneAttuale As New daDAQConfiguration
    Protected pr_configurazioneRichiesta As New daDAQConfiguration
    Protected pr_statusAttuale As New daDAQStatus
    Protected pr_ultimaAnalisi As New daDAQAnalysis
#Region "NewDev"
    Public Sub Copy(ByVal pStdDataComm As daStdDataCommInterface) Implements Interfaces.daStdDataCommInterface.Copy
        If pStdDataComm Is Nothing Then Return
        Try
            ' The same source is passed to all four inner objects, so the current and requested
            ' configurations are both filled from it.
            pr_configurazioneAttuale.Copy(pStdDataComm)
            pr_configurazioneRichiesta.Copy(pStdDataComm)
            pr_statusAttuale.Copy(pStdDataComm)
            pr_ultimaAnalisi.Copy(pStdDataComm)
        Catch ex As Exception
            Throw New ApplicationException(DevCommType & "::: Copy ::: Catched Error", ex)
        End Try
    End Sub

    Public ReadOnly Property DevCommType() As String Implements Interfaces.daStdDataCommInterface.DevCommType
        Get
            Return "daDAQRainbowData"
        End Get
    End Property

    Public Function GetParameter(ByVal pParameter As String, ByVal pTxRequest As Boolean) As Object Implements Interfaces.daStdDataCommInterface.GetParameter
        Dim bRet As Boolean = False
        ' The configuration is checked before status and analysis, so a name held by both is
        ' answered from the configuration. With pTxRequest True, a name missing from the requested
        ' configuration falls through to status and analysis, not to the current configuration.
        If pTxRequest Then
            If pr_configurazioneRichiesta.IsParameter(pParameter) Then Return pr_configurazioneRichiesta.GetParameter(pParameter, False)
        Else
            If pr_configurazioneAttuale.IsParameter(pParameter) Then Return pr_configurazioneAttuale.GetParameter(pParameter, False)
        End If
        If pr_statusAttuale.IsParameter(pParameter) Then Return pr_statusAttuale.GetParameter(pParameter, False)
        If pr_ultimaAnalisi.IsParameter(pParameter) Then Return pr_ultimaAnalisi.GetParameter(pParameter, False)

        Throw New ApplicationException(DevCommType & "::: GetParameter ::: Parameter Name:" & pParameter)
    End Function

    Public Function IsParameter(ByVal pParameter As String) As Boolean Implements Interfaces.daStdDataCommInterface.IsParameter
        ' Recognition uses the current configuration together with status and analysis; the
        ' requested configuration is not consulted here.
        If pr_configurazioneAttuale.IsParameter(pParameter) Then Return True
        If pr_statusAttuale.IsParameter(pParameter) Then Return True
        If pr_ultimaAnalisi.IsParameter(pParameter) Then Return True

        Return False
    End Function

    Public Function NewDataComm() As daStdDataCommInterface Implements Interfaces.daStdDataCommInterface.NewDataComm
        Return New daDAQRainbowData
    End Function

    Public Sub SetParameter(ByVal pParameter As String, ByVal pData As Object, ByVal pTxRequest As Boolean) Implements Interfaces.daStdDataCommInterface.SetParameter


        Try
            ' Uses the same routing as GetParameter. For example, SetParameter(name, value, True)
            ' on a configuration name writes only the requested configuration and leaves the
            ' current one unchanged.
            If pTxRequest Then
                If pr_configurazioneRichiesta.IsParameter(pParameter) Then pr_configurazioneRichiesta.SetParameter(pParameter, pData, False) : Return
            Else
                If pr_configurazioneAttuale.IsParameter(pParameter) Then pr_configurazioneAttuale.SetParameter(pParameter, pData, False) : Return
            End If
            If pr_statusAttuale.IsParameter(pParameter) Then pr_statusAttuale.SetParameter(pParameter, pData, False) : Return
            If pr_ultimaAnalisi.IsParameter(pParameter) Then pr_ultimaAnalisi.SetParameter(pParameter, pData, False) : Return
        Catch ex As Exception
            Dim st As String
            Try
                st = CStr(pData)
            Catch exx As Exception
                st = "[Object]"
            End Try
            Throw New ApplicationException(DevCommType & "::: SetParameter ::: Parameter Name:" & pParameter & " - Data: " & st, ex)
        End Try
        ' Reached when none of the inner objects recognized the name.
        Throw New ApplicationException(DevCommType & "::: SetParameter ::: Parameter Name:" & pParameter)
    End Sub

#End Region

End Class

    End Namespace

End Namespace
