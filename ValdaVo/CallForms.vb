Imports System.Runtime.CompilerServices

''' <summary>
''' The short forms the panels call: a parameter read or set without the transmit flag works on the
''' stored value (False, as the other calls pass it), and a database opened by its path alone has no
''' user, password, name or options.
''' </summary>
Public Module CallForms

    <Extension()> _
    Public Function GetParameter(ByVal pData As TeltaVan.Interfaces.daStdDataCommInterface, ByVal pParameter As String) As Object
        Return pData.GetParameter(pParameter, False)
    End Function

    <Extension()> _
    Public Sub SetParameter(ByVal pData As TeltaVan.Interfaces.daStdDataCommInterface, ByVal pParameter As String, ByVal pValue As Object)
        pData.SetParameter(pParameter, pValue, False)
    End Sub

    <Extension()> _
    Public Function OpenDB(ByVal pDBFunc As TeltaVan.Devices.Data.daDAQDBSFunctions, ByVal pDBServer As String) As Boolean
        Return pDBFunc.OpenDB(pDBServer, "", "", "", "")
    End Function

End Module
