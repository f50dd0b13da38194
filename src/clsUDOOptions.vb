''' <summary>
''' Holds the options for printing one document. All fields are public and nothing checks them.
''' </summary>
Public Class clsUDOOptions

    Public DatabaseLogon As FenbeNix.Common.clsDatabaseLogon
    Public PrintMode As String 'Choose from, DIRECT, EMAIL, or PREVIEW,
    Public DocumentType As String 'Choose your document type from PO, SO, SI and so on.
    Public DocumentNo As String 'Put in a Document Number eg: 1, 2, 3, 4...etc
    Public ProgramModule As String '"ORDERS" is the default 
    Public CurrencyPrint As Boolean 'false by default
    Public PrintOrder As String 'orders by location
    Public Template As String 'You leave this one out
    Public ElectronicDocument As Boolean 'no need to attach in calling applications
    Public UseQuantityAndPriceAsEntered As Boolean
    Public LicenceDK As Boolean
    Public UseExcel As Boolean
    Public UseText As Boolean
    Public MyEmailAddress As String
    Public DocumentStatus As String
    Public RevisionNo As Integer
    Public AgeingSummaryMonths As Int16
    Public DPsOnMass As Int16

    ''' <summary>
    ''' Leaves every field at its type default: strings Nothing, flags False, numbers 0. Unlike
    ''' the other constructor, PrintOrder stays Nothing here.
    ''' </summary>
    Sub New()
    End Sub

    Sub New(ByVal dl As FenbeNix.Common.clsDatabaseLogon, ByVal strPrintMode As String, ByVal strDocumentType As String, ByVal strDocumentNo As String, ByVal strProgramModule As String)
        DatabaseLogon = dl
        PrintMode = strPrintMode
        DocumentType = strDocumentType
        DocumentNo = strDocumentNo
        ProgramModule = strProgramModule
        CurrencyPrint = False
        ' Only this constructor sets CurrencyPrint and PrintOrder; all other fields keep their
        ' type defaults.
        PrintOrder = "L"
    End Sub

End Class
