Imports FenbeNix.Common

' The common forms that screens of the program open for a document.
Public Class clsProForms

    ' Opens the print dialog for one document; it prints when the user presses OK, and the
    ' document then counts one more copy printed.
    Public Shared Function ShowCommonPrintForm(ByVal dl As clsDatabaseLogon, ByVal cPXSS As clsPXSystemSettings, ByVal cPXNL As clsPXNetworkLocations,
                                               ByVal cPXWF As clsPXWorkflowSettings, ByVal strDocumentNo As String, ByVal strSaveLocReports As String,
                                               ByVal strMyEmailAddress As String, ByVal strSendOutlookMailVia As String, ByVal blnRequirementMode As Boolean,
                                               ByVal blnQuotationMode As Boolean, ByVal intQuotationRevNo As Integer, ByVal intQuotationID As Integer,
                                               ByVal dtQuotationDate As Date) As DialogResult
        Using frm As New frmProPrint With {.DatabaseLogon = dl, .PXSS = cPXSS, .PXNL = cPXNL, .PXWF = cPXWF, .DocumentNo = strDocumentNo,
                                           .MyEmailAddress = strMyEmailAddress, .SendOutlookMailVia = strSendOutlookMailVia,
                                           .RequirementMode = blnRequirementMode, .QuotationMode = blnQuotationMode,
                                           .QuotationRevNo = intQuotationRevNo, .QuotationID = intQuotationID, .QuotationDate = dtQuotationDate}
            Dim drResult As DialogResult = frm.ShowDialog()
            If drResult = DialogResult.OK Then clsUDO.SetDocumentAsPrinted(dl, dl.CompanyCode, strDocumentNo)
            Return drResult
        End Using
    End Function

End Class
