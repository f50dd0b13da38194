Imports FenbeNix.Common

' The program's start: builds the logon and the settings objects from the program's settings
' and opens the screen named by its first argument.
Public Module modMain

    Private ReadOnly mstrScreens As String() = {}

    Public Function Main(args As String()) As Integer
        Dim dl As clsDatabaseLogon = CreateLogon()
        Dim frm As Form = Nothing
        Select Case If(args.Length > 0, args(0).ToLower, "")
            Case Else
                Console.WriteLine("Usage: FenbeNixPro <screen> [arguments]" & vbLf & "Screens: " & String.Join(", ", mstrScreens))
                Return 1
        End Select
        Application.Run(frm)
        Return 0
    End Function

    Public Function CreateLogon() As clsDatabaseLogon
        Dim s As My.MySettings = My.Settings
        Return New clsDatabaseLogon With {.Server = s.DatabaseServer, .Port = s.DatabasePort, .Database = s.DatabaseName,
            .UserName = s.DatabaseUser, .Password = s.DatabasePassword, .CompanyCode = s.CompanyCode, .UserTitle = s.UserTitle,
            .UserEmail = s.UserEmail, .LogonProgram = s.LogonProgram, .HomeCurrency = s.HomeCurrency, .DreamVersion = s.DreamVersion,
            .TestMode = s.TestMode, .ApplicationVersion = My.Application.Info.Version}
    End Function

End Module
