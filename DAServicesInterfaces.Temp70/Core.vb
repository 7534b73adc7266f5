' Declares the serializable data contracts that the temperature service exchanges with clients:
' one temperature reading with its timing, values and stability flag, and the fault detail sent
' when an operation fails.
Imports System
Imports System.CodeDom.Compiler
Imports DA.Interfaces
Imports DA.Services.Base
Imports System.Runtime.Serialization

<DataContract()> Public Class daTemperature
    <DataMember()> Public TermType As String
    <DataMember()> Public ReadTime As DateTime
    <DataMember()> Public ReadTemperature As Decimal
    <DataMember()> Public Temperature As Decimal
    <DataMember()> Public CalculatedError As Decimal
    <DataMember()> Public Stable As Boolean
End Class

<DataContract()> Public Class daException
    <DataMember()> Public Code As String
    <DataMember()> Public Title As String
    <DataMember()> Public ExceptionMessage As String
    <DataMember()> Public InnerException As String
End Class
