' Stand-in for the file helpers of the maker's FenbeNix.Net library (not available here), on
' System.IO. Paths may use "\" or "/": under Mono the program runs with MONO_IOMAP=all.
Imports System.IO

Namespace FenbeNix.Net

    Public Module ssFileServices

        Public Function ssFileExists(strFile As String) As Boolean
            Return File.Exists(strFile)
        End Function

        Public Function ssFolderExists(strFolder As String) As Boolean
            Return Directory.Exists(strFolder)
        End Function

        Public Function ssAddFolder(strFolder As String) As Boolean
            Try
                Directory.CreateDirectory(strFolder)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ' The file can be opened for reading.
        Public Function ssFileAccessible(strFile As String, blnUnused As Boolean) As Boolean
            Try
                File.OpenRead(strFile).Dispose()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ' A file can be created in the folder.
        Public Function ssFolderWriteAccessOK(strFolder As String) As Boolean
            Try
                Dim strTest As String = Path.Combine(strFolder, Path.GetRandomFileName())
                File.WriteAllText(strTest, "")
                File.Delete(strTest)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Sub ssCreateFile(strFile As String)
            File.Create(strFile).Dispose()
        End Sub

        Public Function ssDeleteFile(strFile As String) As Boolean
            Try
                File.Delete(strFile)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ' Overwrites the target.
        Public Sub ssCopyFile(strSource As String, strTarget As String, blnUnused1 As Boolean, blnUnused2 As Boolean, blnUnused3 As Boolean)
            File.Copy(strSource, strTarget, True)
        End Sub

        ' ".rtf" for "C:\Out\Doc.rtf".
        Public Function ssFileExtension(strFile As String) As String
            Return Path.GetExtension(strFile)
        End Function

        ' The folder, without a trailing separator.
        Public Function ssFilePath(strFile As String) As String
            Return Path.GetDirectoryName(strFile)
        End Function

        ' The folder, with a trailing separator.
        Public Function ssFilePathNewFile(strFile As String) As String
            Return Path.GetDirectoryName(strFile) & Path.DirectorySeparatorChar
        End Function

        Public Function ssFileName(strFile As String, blnWithExtension As Boolean) As String
            Return If(blnWithExtension, Path.GetFileName(strFile), Path.GetFileNameWithoutExtension(strFile))
        End Function

        Public Function ssFileNameFromPathString(strFile As String, blnWithoutExtension As Boolean) As String
            Return ssFileName(strFile, Not blnWithoutExtension)
        End Function

        ' The name unchanged while no file has it, else the first of "name (1).ext", "name (2).ext", ...
        ' that is free. With blnPDFToo the PDF of that name must be free as well.
        Public Function ssAddFreeSuffix(strFile As String, blnUnused1 As Boolean, blnUnused2 As Boolean, blnPDFToo As Boolean) As String
            Dim strStem As String = Path.Combine(Path.GetDirectoryName(strFile), Path.GetFileNameWithoutExtension(strFile))
            Dim strTry As String = strFile
            Dim intSuffix As Integer = 0
            Do While File.Exists(strTry) OrElse (blnPDFToo AndAlso File.Exists(Path.ChangeExtension(strTry, ".pdf")))
                intSuffix += 1
                strTry = strStem & " (" & intSuffix & ")" & Path.GetExtension(strFile)
            Loop
            Return strTry
        End Function

        Public Function ssGetCurrentFolder() As String
            Return Directory.GetCurrentDirectory()
        End Function

        Public Function ssSetCurrentFolder(strFolder As String) As Boolean
            Try
                Directory.SetCurrentDirectory(strFolder)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ' Reads the whole file into strData: 1 when read, 0 when not.
        Public Function ssStreamReadTextFile(strFile As String, ByRef strData As String, blnIsText As Boolean, blnIsRTF As Boolean) As Integer
            Try
                strData = File.ReadAllText(strFile)
                Return 1
            Catch ex As Exception
                Return 0
            End Try
        End Function

        ' Writes strData as the whole file: 1 when written, 0 with the reason in strError when not.
        Public Function ssStreamWriteTextFile(strFile As String, strData As String, blnUnused1 As Boolean, blnUnused2 As Boolean,
                                              blnIsText As Boolean, blnIsRTF As Boolean, ByRef strError As String) As Long
            Try
                File.WriteAllText(strFile, strData)
                Return 1
            Catch ex As Exception
                strError = ex.Message
                Return 0
            End Try
        End Function

    End Module

End Namespace
