' Stand-in for the maker's FenbeNix.Common settings objects (not available here): plain settings
' with defaults, which the program's start fills from its own settings.
Namespace FenbeNix.Common

    Public Class clsPXSystemSettings
        Public Property SmtpServer As String = ""
        Public Property ItemRefForSumm As Integer = 1
        Public Property ItemRefForPreo As Integer = 1
        Public Property OverwriteOutput As String = "Y"
        Public Property UDOWarn As Integer = 2000
        Public Property UDOPrevent As Integer = 5000
        Public Property PretaxSurchargesBeforeSeq As Integer
    End Class

    Public Class clsPXWorkflowSettings
        Public Property UseSettlementInvoices As String = "N"
        Public Property UseCorporatePackageInvoices As String = "N"
        Public Property UseWorksheetOrders As String = "N"
        Public Property UseFinishingOrders As String = "N"
        Public Property UseQuoting As String = "N"
        Public Property DefaultFinishingItem As String = "N"
        Public Property UseByDefaultMonths As Integer
    End Class

    Public Class clsPXNetworkLocations
        Public Property GeneralUDO As String = ""
        Public Property XmlHtml As String = ""
        Public Property DebugLog As String = ""
        Public Property ErrorLog As String = ""
    End Class

    Public Class clsElectronicTradingDetails
        Public Property FtpUsePath As Boolean
        Public Property FTPPutFolder As String = ""
        Public Property FTPSiteURL As String = ""
        Public Property FTPUsername As String = ""
        Public Property FTPPassword As String = ""
        Public Property FTPPort As Integer = 22
    End Class

    ' The company's system settings (gcSS).
    Public Class clsSystemSettings
        Public Property DreamIsPSF As Boolean
        Public Property LongDepartment As String = "Department"
        Public Property LongDivision As String = "Division"
    End Class

    ' The user's options (gcUO).
    Public Class clsUserOptions
        Public Property AgeingSummary As Integer
        Public Property UseQuantityAndPriceAsEntered As Boolean
        Public Property Ref1Alias As String = ""
        Public Property AlwaysUseNewWorkbookOnDump As Boolean = True
        Public Property Suffix As String = ""
        Public Property SaveFormat As Integer
    End Class

    ' The user's group (gcPXUG): its sales ledgers, "," between codes.
    Public Class clsPXUserGroup
        Public Property SalesLedgers As String = ""
    End Class

    Public Class clsFenbeNixCommonGlobals
        Public Shared gcPXSS As New clsPXSystemSettings
        Public Shared gcPXWF As New clsPXWorkflowSettings
        Public Shared gcPXNL As New clsPXNetworkLocations
        Public Shared gcSS As New clsSystemSettings
        Public Shared gcUO As New clsUserOptions
        Public Shared gcPXUG As New clsPXUserGroup
        Public Shared gstrShortTitle As String = "Taltavel"
        Public Shared gstrOutputFolderPrints As String = ""
        Public Shared gblnCompanyDoesNotUseOutlook As Boolean
        Public Shared gstrLastErrorMessage As String = ""

        ' Starts gstrLastErrorMessage with when, where and who; the caller appends the error.
        Public Shared Sub PrepareErrorMessage(dl As clsDatabaseLogon)
            gstrLastErrorMessage = Format(Now, "dd/MM/yy HH:mm") & " " & dl.AppAndVersion(2) & " (" & dl.UserName & "): "
        End Sub
    End Class

End Namespace
