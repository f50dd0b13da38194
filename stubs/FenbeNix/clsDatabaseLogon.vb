' Stand-in for the maker's FenbeNix.Common library (not available here): the logon the
' program's screens and print engines take. Only the members src calls.
Namespace FenbeNix.Common

    Public Enum eApplicationDetails
        Name = 1
        Application = 2
        Version = 5
    End Enum

    Public Class clsLicenceDetails
        ' No licence can be had here: CompanyName stays empty.
        Public ReadOnly Property CompanyName As String = ""
    End Class

    Public Class clsDatabaseLogon

        Public Enum AppVersionIndex
            APP_CAPTION_TEXT = 2
        End Enum

        Public Property Server As String = "127.0.0.1"
        Public Property Port As Integer = 1433
        Public Property Database As String = ""
        Public Property UserName As String = ""
        Public Property Password As String = ""
        Public Property CompanyCode As String = ""
        Public Property UserTitle As String = ""
        Public Property UserEmail As String = ""
        Public Property LogonProgram As String = ""
        Public Property TestMode As Boolean
        Public Property DreamVersion As Integer
        Public Property ProactisVersion As Integer
        Public Property DefaultTranType As String = ""
        Public Property HomeCurrency As String = ""
        Public Property ErrorLogFile As String = ""
        Public Property ApplicationVersion As Version = New Version(1, 0, 0, 0)
        Public ReadOnly Property LicenceDetails As New clsLicenceDetails

        Public ReadOnly Property ConnectString As String
            Get
                Return "Data Source=" & Server & "," & Port & ";Initial Catalog=" & Database & ";User ID=" & UserName & ";Password=" & Password & ";Pooling=False"
            End Get
        End Property

        ' The application's version to intParts parts, dotted ("1.0.2" for 3).
        Public Function AppVersion(intParts As Integer) As String
            Return ApplicationVersion.ToString(Math.Min(Math.Max(intParts, 1), 4))
        End Function

        ' 1: the application's name; 2: name and version for captions; 3 and 4: with more version parts; 5: the version alone.
        Public Function AppAndVersion(intIndex As Integer) As String
            Select Case intIndex
                Case eApplicationDetails.Name : Return LogonProgram
                Case eApplicationDetails.Version : Return AppVersion(4)
                Case 3 : Return LogonProgram & " " & AppVersion(3)
                Case 4 : Return LogonProgram & " version " & AppVersion(4)
                Case Else : Return LogonProgram & " v" & AppVersion(3)
            End Select
        End Function

    End Class

End Namespace
