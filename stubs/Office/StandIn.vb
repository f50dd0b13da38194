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

    ' A plain PDF of the lines on A4 pages.
    Friend Sub WritePdf(file As String, lines As IList(Of String))
        IO.File.WriteAllBytes(file, TextPdf(lines, 595, 842))
    End Sub
End Module
