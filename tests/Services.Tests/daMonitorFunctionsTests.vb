Imports DA.Services.Interfaces
Imports Xunit

Public Class daMonitorFunctionsTests

    Private Shared Function prf_licenses() As DataTable
        Dim lDT As New DataTable("Licenses")
        lDT.Columns.Add("LicenseId", GetType(Integer))
        lDT.Columns.Add("DeviceSerial", GetType(String))
        lDT.Rows.Add(7, "SN-0042")
        lDT.Rows.Add(8, "SN-0043")
        Return lDT
    End Function

    <Fact>
    Public Sub CompressedDataSetIsRestoredWithItsRows()
        Dim lDS As New DataSet("Result")
        lDS.Tables.Add(prf_licenses())

        Dim lBytes() As Byte = daMonitorFunctions.GetCompressDataSet(lDS)
        ' The bytes are restored into a new, empty DataSet with no columns defined.
        Dim lNewDS As DataSet = daMonitorFunctions.GetUncompressedDataSet(lBytes, New DataSet)

        Dim lDT As DataTable = lNewDS.Tables("Licenses")
        Assert.Equal(2, lDT.Rows.Count)
        ' No schema travels: an empty DataSet gets every column back as text.
        Assert.Equal("7", lDT.Rows(0)("LicenseId"))
        Assert.Equal("SN-0043", lDT.Rows(1)("DeviceSerial"))
    End Sub

    <Fact>
    Public Sub CompressedDataTableIsRestoredIntoATableOfTheSameShape()
        Dim lBytes() As Byte = daMonitorFunctions.GetCompressDataTable(prf_licenses())
        ' Clone copies the columns and their types but no rows, so the restored LicenseId comes
        ' back as Integer 8, not as text.
        Dim lNewDT As DataTable = prf_licenses().Clone()

        ' The rows are loaded into the table passed in; the return value is not used.
        daMonitorFunctions.GetUncompressedDataTable(lBytes, lNewDT)

        Assert.Equal(2, lNewDT.Rows.Count)
        Assert.Equal(8, lNewDT.Rows(1)("LicenseId"))
    End Sub
End Class
