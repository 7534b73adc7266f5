' Holds one snapshot of a DAQ device's status: the measurement and temperature readings, counters,
' on/off flags, and text states for the device and its procedure. Every field is reached through a
' fixed set of upper-case string keys. GetParameter, SetParameter and IsParameter each map the
' same keys to the same fields, so a new key must be added to all three and to Copy. Copy pulls
' values key by key from any other implementation of the shared interface, and NewDataComm hands
' out a fresh instance with the constructor defaults. Unknown keys and values that cannot be
' converted to a field's type are raised as ApplicationException, with a message prefixed by
' DevCommType.
Namespace Devices.Data
    ''' <summary>
    ''' Dati dello stato del DAQ
    ''' </summary>
    Public Class daDAQStatus
        Implements TeltaVan.Interfaces.daStdDataCommInterface

#Region "STATUS"

#Region "Variabili Private"

        ''' <summary>
        ''' Starting value of the conductivity field and the three temperature fields until real
        ''' data is copied or set into them.
        ''' </summary>
        Protected Const CO_INVALID As Int32 = 88888

        ''' <summary>
        ''' Kept as text rather than a number: the constructor sets it to "000.0" and the
        ''' MEASURESCALE key passes the value through unchanged.
        ''' </summary>
        Protected pr_scalaConduttivita As String

        Protected pr_conduttivita As Decimal

        Protected pr_temperaturaCampione As Decimal

        Protected pr_temperaturaBagno As Decimal

        Protected pr_temperaturaAmbiente As Decimal

        Protected pr_contatoreCampionamenti As Int32

        Protected pr_compressore As Boolean

        Protected pr_resistenza As Boolean

        Protected pr_posizioneSonda As String

        Protected pr_livelloLiquido As Boolean

        Protected pr_deviceStatus As String

        Protected pr_deviceStatusStep As String

        Protected pr_procedureName As String

        Protected pr_procedure As String

        Protected pr_procedureStatus As String

        Protected pr_stabilitaCampione As Boolean

        Protected pr_charging As Boolean

        Protected pr_charged As Boolean

        Protected pr_elapsedTime As Int32

        Protected pr_lampadaFail As Boolean

        Protected pr_tuning As Boolean

        Protected pr_acinfo As Boolean

        Protected pr_ac230 As Boolean

#End Region

#End Region

#Region "INTERFACCIA"

        ''' <summary>
        ''' Copies only the keys that the source reports through IsParameter, so any field whose key
        ''' the source lacks keeps its current value, and pTxRequest False is passed on every read.
        ''' Each returned Object is converted to the field's declared type on assignment, and the
        ''' first failure stops the rest. Fields copied before it keep their new values, later ones
        ''' keep their old values, and the error is rethrown wrapped with the "Copy" tag.
        ''' </summary>
        Public Sub Copy(ByVal pStdDataComm As Interfaces.daStdDataCommInterface) Implements Interfaces.daStdDataCommInterface.Copy
            Try

                If pStdDataComm.IsParameter("MEASURESCALE") Then pr_scalaConduttivita = pStdDataComm.GetParameter("MEASURESCALE", False)
                If pStdDataComm.IsParameter("MEASURE") Then pr_conduttivita = pStdDataComm.GetParameter("MEASURE", False)
                If pStdDataComm.IsParameter("SAMPLETEMPERATURE") Then pr_temperaturaCampione = pStdDataComm.GetParameter("SAMPLETEMPERATURE", False)
                If pStdDataComm.IsParameter("BATHTEMPERATURE") Then pr_temperaturaBagno = pStdDataComm.GetParameter("BATHTEMPERATURE", False)
                If pStdDataComm.IsParameter("ROOMTEMPERATURE") Then pr_temperaturaAmbiente = pStdDataComm.GetParameter("ROOMTEMPERATURE", False)
                If pStdDataComm.IsParameter("SAMPLECOUNTER") Then pr_contatoreCampionamenti = pStdDataComm.GetParameter("SAMPLECOUNTER", False)
                If pStdDataComm.IsParameter("ELAPSEDTIME") Then pr_elapsedTime = pStdDataComm.GetParameter("ELAPSEDTIME", False)

                If pStdDataComm.IsParameter("CHARGING") Then pr_charging = pStdDataComm.GetParameter("CHARGING", False)
                If pStdDataComm.IsParameter("CHARGED") Then pr_charged = pStdDataComm.GetParameter("CHARGED", False)
                If pStdDataComm.IsParameter("TUNING") Then pr_tuning = pStdDataComm.GetParameter("TUNING", False)
                If pStdDataComm.IsParameter("ACINFO") Then pr_acinfo = pStdDataComm.GetParameter("ACINFO", False)
                If pStdDataComm.IsParameter("AC230") Then pr_ac230 = pStdDataComm.GetParameter("AC230", False)

                If pStdDataComm.IsParameter("LIGHTFAIL") Then pr_lampadaFail = pStdDataComm.GetParameter("LIGHTFAIL", False)

                If pStdDataComm.IsParameter("COOLERON") Then pr_compressore = pStdDataComm.GetParameter("COOLERON", False)
                If pStdDataComm.IsParameter("HEATERON") Then pr_resistenza = pStdDataComm.GetParameter("HEATERON", False)
                If pStdDataComm.IsParameter("LEVELON") Then pr_livelloLiquido = pStdDataComm.GetParameter("LEVELON", False)
                If pStdDataComm.IsParameter("PROBEPOSITION") Then pr_posizioneSonda = pStdDataComm.GetParameter("PROBEPOSITION", False)
                If pStdDataComm.IsParameter("DEVICESTATUS") Then pr_deviceStatus = pStdDataComm.GetParameter("DEVICESTATUS", False)
                If pStdDataComm.IsParameter("DEVICESTATUSSTEP") Then pr_deviceStatusStep = pStdDataComm.GetParameter("DEVICESTATUSSTEP", False)
                If pStdDataComm.IsParameter("PROCEDURESTATUS") Then pr_procedureStatus = pStdDataComm.GetParameter("PROCEDURESTATUS", False)
                If pStdDataComm.IsParameter("PROCEDURENAME") Then pr_procedureName = pStdDataComm.GetParameter("PROCEDURENAME", False)
                If pStdDataComm.IsParameter("PROCEDURE") Then pr_procedure = pStdDataComm.GetParameter("PROCEDURE", False)
                If pStdDataComm.IsParameter("SAMPLETEMPERATURESTABILITY") Then pr_stabilitaCampione = pStdDataComm.GetParameter("SAMPLETEMPERATURESTABILITY", False)

            Catch ex As Exception
                ' The inner exception keeps the original conversion or lookup error, while the
                ' message only names this class and method.
                Throw New ApplicationException(DevCommType & "::: Copy ::: Catched Error", ex)
            End Try

        End Sub

        Public ReadOnly Property DevCommType As String Implements Interfaces.daStdDataCommInterface.DevCommType
            Get
                Return "daDAQStatus"
            End Get
        End Property


        ''' <summary>
        ''' Returns the field boxed as Object, so Decimal, Int32 and Boolean values come back as
        ''' those types and strings as String, and pTxRequest plays no part in the lookup here. A
        ''' key outside the 23 accepted by IsParameter throws instead of returning Nothing, so
        ''' callers that are unsure should test IsParameter first, as Copy does.
        ''' </summary>
        Public Function GetParameter(ByVal pParameter As String, ByVal pTxRequest As Boolean) As Object Implements Interfaces.daStdDataCommInterface.GetParameter
            Select Case pParameter
                Case "MEASURESCALE"
                    Return pr_scalaConduttivita
                Case "MEASURE"
                    Return pr_conduttivita
                Case "SAMPLETEMPERATURE"
                    Return pr_temperaturaCampione
                Case "BATHTEMPERATURE"
                    Return pr_temperaturaBagno
                Case "ROOMTEMPERATURE"
                    Return pr_temperaturaAmbiente
                Case "SAMPLECOUNTER"
                    Return pr_contatoreCampionamenti
                Case "ELAPSEDTIME"
                    Return pr_elapsedTime

                Case "CHARGED"
                    Return pr_charged
                Case "CHARGING"
                    Return pr_charging
                Case "TUNING"
                    Return pr_tuning
                Case "ACINFO"
                    Return pr_acinfo
                Case "AC230"
                    Return pr_ac230

                Case "LIGHTFAIL"
                    Return pr_lampadaFail

                Case "COOLERON"
                    Return pr_compressore
                Case "LEVELON"
                    Return pr_livelloLiquido
                Case "HEATERON"
                    Return pr_resistenza
                Case "PROBEPOSITION"
                    Return pr_posizioneSonda
                Case "DEVICESTATUS"
                    Return pr_deviceStatus
                Case "DEVICESTATUSSTEP"
                    Return pr_deviceStatusStep
                Case "PROCEDURENAME"
                    Return pr_procedureName
                Case "PROCEDURESTATUS"
                    Return pr_procedureStatus
                Case "PROCEDURE"
                    Return pr_procedure
                Case "SAMPLETEMPERATURESTABILITY"
                    Return pr_stabilitaCampione

                Case Else

                    ' The message carries the rejected key, for example "daDAQStatus:::
                    ' GetParameter ::: Parameter Name:FOO".
                    Throw New ApplicationException(DevCommType & "::: GetParameter ::: Parameter Name:" & pParameter)

            End Select

        End Function

        ''' <summary>
        ''' Answers True for exactly the 23 keys handled by GetParameter and SetParameter, and False
        ''' for anything else, including Nothing, which Select Case compares as an empty string.
        ''' </summary>
        Public Function IsParameter(ByVal pParameter As String) As Boolean Implements Interfaces.daStdDataCommInterface.IsParameter
            Select Case pParameter

                Case "MEASURESCALE", "MEASURE", "SAMPLETEMPERATURE", "BATHTEMPERATURE", "ROOMTEMPERATURE", "SAMPLECOUNTER", "ELAPSEDTIME" _
                , "CHARGED", "CHARGING", "TUNING", "ACINFO", "AC230" _
                , "LIGHTFAIL" _
                , "COOLERON", "HEATERON", "LEVELON", "PROBEPOSITION" _
                , "DEVICESTATUS", "DEVICESTATUSSTEP", "PROCEDURE", "PROCEDURESTATUS", "PROCEDURENAME" _
                , "SAMPLETEMPERATURESTABILITY"

                    Return True

                Case Else
                    Return False

            End Select

        End Function

        ''' <summary>
        ''' Builds a new instance with the constructor defaults, not a copy of this one; a caller
        ''' that wants the same values has to call Copy on the result with this instance as the
        ''' source.
        ''' </summary>
        Public Function NewDataComm() As Interfaces.daStdDataCommInterface Implements Interfaces.daStdDataCommInterface.NewDataComm
            Return New daDAQStatus
        End Function

        ''' <summary>
        ''' Assigns pData to the field of the named key and converts it to that field's type on the
        ''' way. For example, SetParameter("MEASURE", 5, False) stores 5 as a Decimal, while "abc"
        ''' for the same key fails the conversion and lands in the Catch below. pTxRequest is not
        ''' used here.
        ''' </summary>
        Public Sub SetParameter(ByVal pParameter As String, ByVal pData As Object, ByVal pTxRequest As Boolean) Implements Interfaces.daStdDataCommInterface.SetParameter

            ' Starts True and is cleared only by Case Else, so the unknown-key error is raised
            ' after the Try block and is not wrapped by its Catch.
            Dim wFind As Boolean = True

            Try

                Select Case pParameter

                    Case "MEASURESCALE"
                        pr_scalaConduttivita = pData
                    Case "MEASURE"
                        pr_conduttivita = pData
                    Case "SAMPLETEMPERATURE"
                        pr_temperaturaCampione = pData
                    Case "BATHTEMPERATURE"
                        pr_temperaturaBagno = pData
                    Case "ROOMTEMPERATURE"
                        pr_temperaturaAmbiente = pData
                    Case "SAMPLECOUNTER"
                        pr_contatoreCampionamenti = pData
                    Case "ELAPSEDTIME"
                        pr_elapsedTime = pData

                    Case "CHARGED"
                        pr_charged = pData
                    Case "CHARGING"
                        pr_charging = pData
                    Case "TUNING"
                        pr_tuning = pData
                    Case "ACINFO"
                        pr_acinfo = pData
                    Case "AC230"
                        pr_ac230 = pData

                    Case "LIGHTFAIL"
                        pr_lampadaFail = pData

                    Case "COOLERON"
                        pr_compressore = pData
                    Case "HEATERON"
                        pr_resistenza = pData
                    Case "LEVELON"
                        pr_livelloLiquido = pData
                    Case "PROBEPOSITION"
                        pr_posizioneSonda = pData
                    Case "DEVICESTATUS"
                        pr_deviceStatus = pData
                    Case "DEVICESTATUSSTEP"
                        pr_deviceStatusStep = pData
                    Case "PROCEDURENAME"
                        pr_procedureName = pData
                    Case "PROCEDURE"
                        pr_procedure = pData
                    Case "PROCEDURESTATUS"
                        pr_procedureStatus = pData
                    Case "SAMPLETEMPERATURESTABILITY"
                        pr_stabilitaCampione = pData

                    Case Else
                        wFind = False

                End Select

            Catch ex As Exception
                ' Converts pData to text for the message; if that conversion also throws, the
                ' placeholder "[Object]" is used, so the original error is still rethrown as the
                ' inner exception. For example, "abc" for MEASURE gives "daDAQStatus:::
                ' SetParameter ::: Parameter Name:MEASURE - Data: abc".
                Dim wValore As String
                Try
                    wValore = pData
                Catch ex1 As Exception
                    wValore = "[Object]"
                End Try

                Throw New ApplicationException(DevCommType & "::: SetParameter ::: Parameter Name:" & pParameter & " - Data: " & wValore, ex)

            End Try

            ' An unknown key leaves every field untouched and produces a message without the data
            ' part.
            If wFind = False Then Throw New ApplicationException(DevCommType & "::: SetParameter ::: Parameter Name:" & pParameter)

        End Sub

#End Region

        ''' <summary>
        ''' Sets the state seen before any Copy or SetParameter call. The device is "OFF", the scale
        ''' is "000.0", and the measurement and temperatures hold CO_INVALID. The counter and
        ''' elapsed time are 0, every flag is False except charged and AC230, which start True, and
        ''' the remaining text fields are empty.
        ''' </summary>
        Public Sub New()

            pr_deviceStatus = "OFF"
            pr_deviceStatusStep = ""
            pr_scalaConduttivita = "000.0"
            ' The Int32 constant widens to the Decimal value 88888 here; the three temperature
            ' fields below get the same value, so a reading still equal to it has not been updated
            ' since construction.
            pr_conduttivita = CO_INVALID
            pr_temperaturaCampione = CO_INVALID
            pr_temperaturaBagno = CO_INVALID
            pr_temperaturaAmbiente = CO_INVALID
            pr_contatoreCampionamenti = 0
            ' One of only two flags that start True, so a fresh instance reports CHARGED True and
            ' CHARGING False before any data arrives.
            pr_charged = True
            pr_charging = False
            pr_tuning = False
            pr_acinfo = False
            ' Along with pr_charged, the only other flag that starts True; ACINFO stays False.
            pr_ac230 = True
            pr_lampadaFail = False
            pr_compressore = False
            pr_resistenza = False
            pr_posizioneSonda = ""
            pr_livelloLiquido = False
            pr_procedureName = ""
            pr_procedure = ""
            pr_procedureStatus = ""
            pr_stabilitaCampione = False
            pr_elapsedTime = 0

        End Sub

    End Class

End Namespace
