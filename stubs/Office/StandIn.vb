' Stand-in for the COM side of Microsoft Office (no COM here): the one GetObject the project sees,
' and the settings, print folder and PDF writer shared by the Excel, Word and Outlook stand-ins.
Imports System.IO

' In the global namespace, so src's unqualified GetObject finds this before the VB runtime's
' (a module in an imported namespace would be ambiguous with Microsoft.VisualBasic.Interaction).
' No Office program is ever running here: like Windows, raise 429 so callers go on to CreateObject.
Public Module OfficeStandIn
    Public Function GetObject(Optional PathName As String = Nothing, Optional [Class] As String = Nothing) As Object
        Err.Raise(429)
        Return Nothing
    End Function
End Module

Friend Module StandInFiles
    ' An argument left out, or passed as Missing, takes the default.
    Friend Function Arg(v As Object, def As Object) As Object
        Return If(v Is Nothing OrElse TypeOf v Is Reflection.Missing, def, v)
    End Function

    ' Environment variable first, then the program's appSettings, then the default.
    Friend Function Setting(name As String, def As String) As String
        Dim v = Environment.GetEnvironmentVariable(name)
        If String.IsNullOrEmpty(v) Then v = Configuration.ConfigurationManager.AppSettings(name)
        Return If(String.IsNullOrEmpty(v), def, v)
    End Function

    ' The file name of a path written with / or \.
    Friend Function FileNameOf(file As String) As String
        Return file.Substring(file.LastIndexOfAny({"/"c, "\"c}) + 1)
    End Function

    ' A printed copy is a PDF in the print folder, under a subfolder for the printer if one is named.
    Friend Sub PrintCopies(printer As String, name As String, lines As IList(Of String), copies As Object)
        Dim folder = Setting("FENBENIX_PRINT_FOLDER", Path.Combine(Path.GetTempPath(), "FenbeNixPrints"))
        If printer <> "" Then folder = Path.Combine(folder, String.Join("_", printer.Split(Path.GetInvalidFileNameChars())))
        Directory.CreateDirectory(folder)
        Dim n = CInt(Arg(copies, 1))
        For i = 1 To n
            Dim f = Path.Combine(folder, Path.GetFileNameWithoutExtension(name) & ".pdf"), k = 1
            While File.Exists(f)
                k += 1
                f = Path.Combine(folder, Path.GetFileNameWithoutExtension(name) & " (" & k & ").pdf")
            End While
            WritePdf(f, lines)
        Next
    End Sub

    ' A plain PDF: the lines in Courier, 60 to an A4 page.
    Friend Sub WritePdf(file As String, lines As IList(Of String))
        Dim objs As New List(Of String) From {"<< /Type /Catalog /Pages 2 0 R >>", "", "<< /Type /Font /Subtype /Type1 /BaseFont /Courier >>"}
        Dim kids As New List(Of String)
        For i = 0 To Math.Max(lines.Count - 1, 0) Step 60
            Dim sb As New Text.StringBuilder("BT /F1 9 Tf 11 TL 36 810 Td")
            For Each l In lines.Skip(i).Take(60)
                sb.Append(" (" & l.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)") & ") '")
            Next
            sb.Append(" ET")
            kids.Add(objs.Count + 1 & " 0 R")
            objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " & objs.Count + 2 & " 0 R >>")
            objs.Add("<< /Length " & sb.Length & " >>" & vbLf & "stream" & vbLf & sb.ToString() & vbLf & "endstream")
        Next
        objs(1) = "<< /Type /Pages /Kids [" & String.Join(" ", kids) & "] /Count " & kids.Count & " >>"
        Dim pdf As New Text.StringBuilder("%PDF-1.4" & vbLf), offsets As New List(Of Integer)
        For i = 0 To objs.Count - 1
            offsets.Add(pdf.Length)
            pdf.Append(i + 1 & " 0 obj" & vbLf & objs(i) & vbLf & "endobj" & vbLf)
        Next
        Dim xref = pdf.Length
        pdf.Append("xref" & vbLf & "0 " & objs.Count + 1 & vbLf & "0000000000 65535 f " & vbLf)
        For Each o In offsets
            pdf.Append(o.ToString("0000000000") & " 00000 n " & vbLf)
        Next
        pdf.Append("trailer << /Size " & objs.Count + 1 & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF")
        IO.File.WriteAllBytes(file, Text.Encoding.GetEncoding(28591).GetBytes(pdf.ToString()))
    End Sub
End Module
