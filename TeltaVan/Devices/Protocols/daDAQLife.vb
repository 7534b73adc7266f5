' A protocol variant of daDAQRainbowBase whose factory method returns a new daDAQLife and whose
' type name is "daDAQLife".
Imports TeltaVan.Devices.protocol.common
Imports TeltaVan.Devices.Data

Namespace Devices.Protocols
Public Class daDAQLife
    Inherits daDAQRainbowBase
    Public Overrides Function NewStdProtocol() As Interfaces.daStdProtocolInterface
        Return New daDAQLife
    End Function

    Public Overrides ReadOnly Property ProtocolType As String
        Get
            Return "daDAQLife"
        End Get
    End Property
End Class
End Namespace
