' Converts a DataTable or DataSet to XML and compresses it with Deflate into a byte array, and the
' matching functions reverse this into a table or set supplied by the caller. The bytes are raw
' Deflate output, so they should be read back only through the paired decompress function.
Imports System.IO
Imports System.IO.Compression
Imports System.Data

Public Class daMonitorFunctions
    Public Shared Function GetCompressDataTable(ByRef pDT As DataTable) As Byte()
        Dim mDataSet As New DataSet
        Dim mDataStream As New MemoryStream
        Dim mCompressStream As New MemoryStream
        ' WriteXml writes the data without a schema, so the reading side depends on the schema the
        ' target already has.
        pDT.WriteXml(mDataStream)

        ' leaveOpen True keeps mCompressStream usable after mZipStream closes, and closing flushes
        ' the last compressed block, so that close must come before ToArray.
        Dim mZipStream As New DeflateStream(mCompressStream, System.IO.Compression.CompressionMode.Compress, True)
        mDataStream.Seek(0, System.IO.SeekOrigin.Begin)
        mDataStream.CopyTo(mZipStream)

        mDataStream.Close()
        mZipStream.Close()

        Return mCompressStream.ToArray
    End Function
    Public Shared Function GetUncompressedDataTable(ByRef pBytes() As Byte, ByRef pNewDT As DataTable) As DataTable
        Dim mDataStream As New MemoryStream
        Dim mCompressStream As New MemoryStream(pBytes)
        Dim mZipStream As New DeflateStream(mCompressStream, System.IO.Compression.CompressionMode.Decompress)

        mCompressStream.Seek(0, System.IO.SeekOrigin.Begin)
        mZipStream.CopyTo(mDataStream)

        mZipStream.Close()
        mDataStream.Seek(0, System.IO.SeekOrigin.Begin)
        ' DataTable.ReadXml does not infer a schema, so pNewDT must already define a table name
        ' and columns that match the written XML.
        pNewDT.ReadXml(mDataStream)

        mDataStream.Close()

        Return pNewDT
    End Function
    Public Shared Function GetCompressDataSet(ByRef pDS As DataSet) As Byte()
        Dim mDataSet As New DataSet
        Dim mDataStream As New MemoryStream
        Dim mCompressStream As New MemoryStream
        pDS.WriteXml(mDataStream)

        Dim mZipStream As New DeflateStream(mCompressStream, System.IO.Compression.CompressionMode.Compress, True)
        mDataStream.Seek(0, System.IO.SeekOrigin.Begin)
        mDataStream.CopyTo(mZipStream)

        mDataStream.Close()
        mZipStream.Close()

        Return mCompressStream.ToArray
    End Function
    Public Shared Function GetUncompressedDataSet(ByRef pBytes() As Byte, ByRef pNewDS As DataSet) As DataSet
        Dim mDataStream As New MemoryStream
        Dim mCompressStream As New MemoryStream(pBytes)
        Dim mZipStream As New DeflateStream(mCompressStream, System.IO.Compression.CompressionMode.Decompress)

        mCompressStream.Seek(0, System.IO.SeekOrigin.Begin)
        mZipStream.CopyTo(mDataStream)

        mZipStream.Close()
        mDataStream.Seek(0, System.IO.SeekOrigin.Begin)
        ' When pNewDS has no schema, DataSet.ReadXml infers one from the XML, and the inferred
        ' columns are strings.
        pNewDS.ReadXml(mDataStream)

        mDataStream.Close()

        Return pNewDS
    End Function
End Class
