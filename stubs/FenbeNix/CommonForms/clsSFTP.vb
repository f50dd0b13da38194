' Stand-in for the maker's SFTP helper (FenbeNix.Common): uploads a file to an SFTP site through
' the SSH.NET package.
Namespace FenbeNix.Common

    Public Class clsSFTP

        Public Property FTPSiteURL As String = ""
        Public Property FTPUsername As String = ""
        Public Property FTPPassword As String = ""
        Public Property FTPPort As Integer = 22
        Public Property ErrorMessage As String = ""

        ' Puts strLocalFile under its own name into strRemoteFolder ("" = the login folder). The
        ' caller's third argument is always False and changes nothing here.
        Public Function UploadViaRebexSFTP(strLocalFile As String, strRemoteFolder As String, blnOption As Boolean) As Boolean
            Dim strRemote As String = Mid(strLocalFile, InStrRev(Replace(strLocalFile, "\", "/"), "/") + 1)
            If strRemoteFolder <> "" Then strRemote = strRemoteFolder.TrimEnd("/"c) & "/" & strRemote
            ErrorMessage = ""
            Try
                Using sftp As New Renci.SshNet.SftpClient(Replace(FTPSiteURL, "sftp://", ""), FTPPort, FTPUsername, FTPPassword),
                      fs As IO.Stream = IO.File.OpenRead(strLocalFile)
                    sftp.Connect()
                    sftp.UploadFile(fs, strRemote, True)
                End Using
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function

    End Class

End Namespace
