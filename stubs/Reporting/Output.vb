' Part of the report-library stand-in (namespace Telerik.Reporting.Processing): writes the rendered
' values, line by line, as a plain text-only PDF (Helvetica, WinAnsi, A4 pages), as a simple BIFF2
' worksheet that spreadsheet readers open as .xls (one row a line, one cell a value), or as text.
Namespace Telerik.Reporting.Processing

    Friend Class PlainDocumentWriter

        Private Const PR_LINES_PER_PAGE As Integer = 60
        Private Const PR_CHARS_PER_LINE As Integer = 100

        Friend Shared Function prf_Text(ByVal pLines As List(Of String())) As String
            Dim sb As New Text.StringBuilder()
            For Each l As String() In pLines
                sb.AppendLine(String.Join("  ", l))
            Next
            Return sb.ToString()
        End Function

        ''' <summary>The lines wrapped to the page width.</summary>
        Private Shared Function prf_WrappedLines(ByVal pLines As List(Of String())) As List(Of String)
            Dim result As New List(Of String)
            For Each l As String() In pLines
                Dim text As String = String.Join("  ", l)
                Do While text.Length > PR_CHARS_PER_LINE
                    Dim cut As Integer = text.LastIndexOf(" "c, PR_CHARS_PER_LINE)
                    If cut <= 0 Then cut = PR_CHARS_PER_LINE
                    result.Add(text.Substring(0, cut))
                    text = text.Substring(cut).TrimStart()
                Loop
                result.Add(text)
            Next
            If result.Count = 0 Then result.Add("")
            Return result
        End Function

        Private Shared Function prf_PdfString(ByVal pText As String) As Byte()
            Dim latin As Text.Encoding = Text.Encoding.GetEncoding("iso-8859-1", New Text.EncoderReplacementFallback("?"), New Text.DecoderReplacementFallback("?"))
            Dim bytes As Byte() = latin.GetBytes(pText)
            Dim ms As New IO.MemoryStream()
            ms.WriteByte(AscW("("c))
            For Each b As Byte In bytes
                If b = AscW("("c) OrElse b = AscW(")"c) OrElse b = AscW("\"c) Then ms.WriteByte(AscW("\"c))
                ms.WriteByte(b)
            Next
            ms.WriteByte(AscW(")"c))
            Return ms.ToArray()
        End Function

        ''' <summary>
        ''' Only the text of each line is written, wrapped at 100 characters, in 9-point Helvetica,
        ''' 60 lines a page. The library's PDF output instead places each item at its own position
        ''' and size, with its style and pictures.
        ''' </summary>
        Friend Shared Function prf_Pdf(ByVal pLines As List(Of String()), ByVal pTitle As String) As Byte()
            Dim lines As List(Of String) = prf_WrappedLines(pLines)
            Dim pageCount As Integer = CInt(Math.Ceiling(lines.Count / PR_LINES_PER_PAGE))
            Dim ms As New IO.MemoryStream()
            Dim offsets As New List(Of Long)
            Dim ascii As Text.Encoding = Text.Encoding.ASCII
            Dim write As Action(Of String) = Sub(s) ms.Write(ascii.GetBytes(s), 0, ascii.GetByteCount(s))

            ' Objects: 1 catalog, 2 pages, 3 font, then for each page a page object and its content.
            write("%PDF-1.4" & vbLf)
            offsets.Add(ms.Position)
            write("1 0 obj" & vbLf & "<< /Type /Catalog /Pages 2 0 R >>" & vbLf & "endobj" & vbLf)
            offsets.Add(ms.Position)
            Dim kids As New Text.StringBuilder()
            For p As Integer = 0 To pageCount - 1
                kids.Append((4 + p * 2).ToString() & " 0 R ")
            Next
            write("2 0 obj" & vbLf & "<< /Type /Pages /Kids [" & kids.ToString().Trim() & "] /Count " & pageCount & " >>" & vbLf & "endobj" & vbLf)
            offsets.Add(ms.Position)
            write("3 0 obj" & vbLf & "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>" & vbLf & "endobj" & vbLf)
            For p As Integer = 0 To pageCount - 1
                Dim content As New IO.MemoryStream()
                Dim cw As Action(Of String) = Sub(s) content.Write(ascii.GetBytes(s), 0, ascii.GetByteCount(s))
                cw("BT" & vbLf & "/F1 9 Tf" & vbLf & "12 TL" & vbLf & "40 800 Td" & vbLf)
                For i As Integer = p * PR_LINES_PER_PAGE To Math.Min(lines.Count, (p + 1) * PR_LINES_PER_PAGE) - 1
                    Dim b As Byte() = prf_PdfString(lines(i))
                    content.Write(b, 0, b.Length)
                    cw(" Tj T*" & vbLf)
                Next
                cw("ET" & vbLf)
                Dim contentBytes As Byte() = content.ToArray()
                Dim pageObj As Integer = 4 + p * 2
                offsets.Add(ms.Position)
                write(pageObj & " 0 obj" & vbLf & "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (pageObj + 1) & " 0 R >>" & vbLf & "endobj" & vbLf)
                offsets.Add(ms.Position)
                write((pageObj + 1) & " 0 obj" & vbLf & "<< /Length " & contentBytes.Length & " >>" & vbLf & "stream" & vbLf)
                ms.Write(contentBytes, 0, contentBytes.Length)
                write("endstream" & vbLf & "endobj" & vbLf)
            Next
            Dim infoObj As Integer = offsets.Count + 1
            offsets.Add(ms.Position)
            write(infoObj & " 0 obj" & vbLf & "<< /Producer (plain report renderer) /Title ")
            Dim t As Byte() = prf_PdfString(If(pTitle, ""))
            ms.Write(t, 0, t.Length)
            write(" >>" & vbLf & "endobj" & vbLf)
            Dim xref As Long = ms.Position
            write("xref" & vbLf & "0 " & (offsets.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
            For Each o As Long In offsets
                write(o.ToString("0000000000") & " 00000 n " & vbLf)
            Next
            write("trailer" & vbLf & "<< /Size " & (offsets.Count + 1) & " /Root 1 0 R /Info " & infoObj & " 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            Return ms.ToArray()
        End Function

        ''' <summary>A BIFF2 worksheet: numbers as NUMBER cells, everything else as LABEL cells.</summary>
        Friend Shared Function prf_Xls(ByVal pLines As List(Of String())) As Byte()
            ' Cells follow the line order, not the items' positions, and carry no styles or column
            ' widths. The library's spreadsheet output keeps the report's layout and formatting.
            Dim ms As New IO.MemoryStream()
            Dim bw As New IO.BinaryWriter(ms)
            Dim latin As Text.Encoding = Text.Encoding.GetEncoding("iso-8859-1", New Text.EncoderReplacementFallback("?"), New Text.DecoderReplacementFallback("?"))
            ' BOF: BIFF2 worksheet
            bw.Write(CUShort(&H9)) : bw.Write(CUShort(4)) : bw.Write(CUShort(2)) : bw.Write(CUShort(&H10))
            ' CODEPAGE 1252
            bw.Write(CUShort(&H42)) : bw.Write(CUShort(2)) : bw.Write(CUShort(1252))
            For r As Integer = 0 To Math.Min(pLines.Count, 16383) - 1
                Dim cells As String() = pLines(r)
                For c As Integer = 0 To Math.Min(cells.Length, 255) - 1
                    Dim text As String = If(cells(c), "")
                    Dim number As Double
                    If Double.TryParse(text, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, number) Then
                        bw.Write(CUShort(&H3)) : bw.Write(CUShort(15))
                        bw.Write(CUShort(r)) : bw.Write(CUShort(c))
                        bw.Write(CByte(0)) : bw.Write(CByte(0)) : bw.Write(CByte(0))
                        bw.Write(number)
                    Else
                        Dim bytes As Byte() = latin.GetBytes(text)
                        If bytes.Length > 255 Then ReDim Preserve bytes(254)
                        bw.Write(CUShort(&H4)) : bw.Write(CUShort(8 + bytes.Length))
                        bw.Write(CUShort(r)) : bw.Write(CUShort(c))
                        bw.Write(CByte(0)) : bw.Write(CByte(0)) : bw.Write(CByte(0))
                        bw.Write(CByte(bytes.Length))
                        bw.Write(bytes)
                    End If
                Next
            Next
            ' EOF
            bw.Write(CUShort(&HA)) : bw.Write(CUShort(0))
            bw.Flush()
            Return ms.ToArray()
        End Function
    End Class

End Namespace
