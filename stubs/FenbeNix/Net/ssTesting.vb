' Stand-in for the test-mode and log-file helpers of the maker's FenbeNix.Net library (not
' available here). Test modes and folders come from the program's settings (appSettings).
Imports System.Configuration
Imports System.IO

Namespace FenbeNix.Net

    Public Module ssTesting

        Private Function Setting(strKey As String) As String
            Return If(ConfigurationManager.AppSettings(strKey), "")
        End Function

        Public Function AllowTestMode() As Boolean
            Return Setting("AllowTestMode") = "True"
        End Function

        Public Function AllowPseudoTestMode() As Boolean
            Return Setting("AllowPseudoTestMode") = "True"
        End Function

        ' Outgoing e-mail is held back for the databases listed (";" between names).
        Public Function BlockOutgoingEmails(strDatabase As String) As Boolean
            Return Setting("BlockEmailsForDatabases").ToUpper().Split(";"c).Contains(strDatabase.ToUpper())
        End Function

        ' A template path of the print types as this machine reaches it: a relative path is in the program's folder.
        Public Function FixTemplateLocation(strTemplate As String, strServer As String, strDatabase As String) As String
            If strTemplate = "" OrElse Path.IsPathRooted(strTemplate) Then Return strTemplate
            Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strTemplate)
        End Function

        ' The shared Dropbox folder, with a trailing separator.
        Public Function ssFolderDropbox() As String
            Return Setting("DropboxFolder").TrimEnd("\"c, "/"c) & Path.DirectorySeparatorChar
        End Function

    End Module

    Public Module ssLogFiles

        ' Adds the line to the log; a log that cannot be written is passed over.
        Public Sub AddToFile(strFile As String, strLine As String)
            Try
                File.AppendAllText(strFile, strLine & Environment.NewLine)
            Catch ex As Exception
            End Try
        End Sub

        Public Sub AddToFileWithTimestamp(strFile As String, strLine As String)
            AddToFile(strFile, Format(Now, "dd/MM/yy HH:mm:ss") & " " & strLine)
        End Sub

    End Module

End Namespace
