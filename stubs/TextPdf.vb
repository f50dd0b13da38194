' Part of the stand-ins for Office and the ReportViewer (programs that can't be had here): the plain
' text PDF that both write for a printed, exported or rendered document. Compiled into both.
Friend Module TextPdfWriter

    ' A PDF of Helvetica text lines, long lines wrapped, as many pages as the lines need.
    Friend Function TextPdf(lines As IList(Of String), w As Integer, h As Integer) As Byte()
        Dim perLine = (w - 72) \ 5
        Dim wrapped As New List(Of String)
        For Each l In lines
            Do
                wrapped.Add(Left(l, perLine))
                l = Mid(l, perLine + 1)
            Loop While l <> ""
        Next
        Dim perPage = (h - 72) \ 12
        Dim objs As New List(Of String) From {"<< /Type /Catalog /Pages 2 0 R >>", "", "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>"}
        Dim kids As New List(Of String)
        For p = 0 To (wrapped.Count - 1) \ perPage
            Dim sb As New Text.StringBuilder("BT /F1 9 Tf 12 TL 36 " & (h - 45) & " Td" & vbLf)
            For Each l In wrapped.Skip(p * perPage).Take(perPage)
                sb.Append("(" & l.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)") & ") Tj T*" & vbLf)
            Next
            sb.Append("ET")
            objs.Add("<< /Length " & sb.Length & " >>" & vbLf & "stream" & vbLf & sb.ToString & vbLf & "endstream")
            objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " & w & " " & h & "] /Resources << /Font << /F1 3 0 R >> >> /Contents " & objs.Count & " 0 R >>")
            kids.Add(objs.Count & " 0 R")
        Next
        objs(1) = "<< /Type /Pages /Kids [" & String.Join(" ", kids) & "] /Count " & kids.Count & " >>"
        Dim pdf As New Text.StringBuilder("%PDF-1.4" & vbLf)
        Dim offsets As New List(Of Integer)
        For i = 0 To objs.Count - 1
            offsets.Add(pdf.Length)
            pdf.Append(i + 1 & " 0 obj" & vbLf & objs(i) & vbLf & "endobj" & vbLf)
        Next
        Dim xref = pdf.Length
        pdf.Append("xref" & vbLf & "0 " & objs.Count + 1 & vbLf & "0000000000 65535 f " & vbLf)
        For Each o In offsets
            pdf.Append(o.ToString("D10") & " 00000 n " & vbLf)
        Next
        pdf.Append("trailer << /Size " & objs.Count + 1 & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF")
        ' Latin-1 keeps one byte a character, so the offsets above are byte offsets.
        Return Text.Encoding.GetEncoding(28591).GetBytes(pdf.ToString)
    End Function
End Module
