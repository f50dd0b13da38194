' Stand-in for the operating-system helpers of the maker's FenbeNix.Net library (not available
' here): this machine's folders, and files handed to the desktop's opener and to the print folder.
Imports System.IO

Namespace FenbeNix.Net

    Public Module ssOpSysServices

        ' With a trailing separator: frmBudgetMaintenance appends file names directly, and the
        ' callers that add their own separator still get a working path.
        Public Function ssFolderMyDocuments(blnUnused As Boolean) As String
            Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & Path.DirectorySeparatorChar
        End Function

        ' With a trailing separator.
        Public Function ssFolderUserTemp() As String
            Return Path.GetTempPath()
        End Function

        ' Hands the file (or web address) to the desktop's opener without waiting: 1 when started,
        ' 0 when not.
        Public Function ssShellOpen(strFile As String) As Integer
            Return If(StartProcess("xdg-open", strFile) Is Nothing, 0, 1)
        End Function

        ' Copies the file into the print folder: FENBENIX_PRINT_FOLDER when that is set, else
        ' <temp>/FenbeNixPrints as for the Office stand-in. 1 when done, 0 when not.
        Public Function ssShellPrint(strFile As String) As Integer
            Dim strFolder As String = Environment.GetEnvironmentVariable("FENBENIX_PRINT_FOLDER")
            If String.IsNullOrEmpty(strFolder) Then strFolder = Path.Combine(Path.GetTempPath(), "FenbeNixPrints")
            Try
                Directory.CreateDirectory(strFolder)
                File.Copy(strFile, Path.Combine(strFolder, Path.GetFileName(strFile)), True)
                Return 1
            Catch ex As Exception
                Return 0
            End Try
        End Function

        ' Other programs get the path with this machine's separator.
        Private Function StartProcess(strCommand As String, strFile As String) As Diagnostics.Process
            Try
                Return Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo(strCommand, """" & strFile.Replace("\"c, Path.DirectorySeparatorChar) & """") With {.UseShellExecute = False})
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

    End Module

End Namespace
