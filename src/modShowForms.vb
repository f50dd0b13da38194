''' <summary>
''' Opens a report viewer form for a logged-on database and sets it up for one of three print jobs.
''' A revision number above zero gives a quote print, no statement date gives a single document
''' print, and anything else gives a statement or remittance print. The caption is chosen separately
''' from the statement and as-at dates, and the form is shown without waiting for it to close.
''' </summary>
Module modShowForms

    ''' <summary>
    ''' An omitted Date parameter is Nothing, which for a Date equals Date.MinValue, so leaving out
    ''' dtStatementDate means document printing.
    ''' </summary>
    Public Sub ShowReportViewer(ByVal dl As FenbeNix.Common.clsDatabaseLogon, _
                                ByVal strTemplate As String, _
                                ByVal strDocumentNo As String, _
                                Optional ByVal dtStatementDate As Date = Nothing, _
                                Optional ByVal strLedger As String = "", _
                                Optional ByVal strAccount As String = "", _
                                Optional ByVal strTranType As String = "", _
                                Optional ByVal strHomeCurrency As String = "", _
                                Optional ByVal strCurrency As String = "", _
                                Optional ByVal strExcludeStatus As String = "P", _
                                Optional ByVal dtAsAtDate As Date = Nothing, _
                                Optional ByVal intRevisionNo As Integer = 0, _
                                Optional ByVal strPaylist As String = "",
                                Optional ByVal blnRemittance As Boolean = False,
                                Optional ByVal strNominal As String = "")

        Dim rv As New frmReportViewer

        With rv
            .DatabaseLogon = dl
            .MyRegistryKey = My.Settings.RegistryKey
            ' An as-at date only changes the caption when a statement date is also given.
            If dtStatementDate = Date.MinValue Then
                .FormCaption = "Report print for Document " & strDocumentNo
            Else
                If dtAsAtDate <> Date.MinValue Then
                    .FormCaption = "Statement print for Account " & strAccount & " as at " & Format$(dtAsAtDate, "dd/MM/yyyy")
                Else
                    .FormCaption = "Statement print for Account " & strAccount
                End If
            End If
            .FormComment = ""
            .FenbeNixLogoVisible = True
            .TopBitsVisible = True
            .Template = strTemplate
            ' The form stays on top except when the logon is in test mode.
            .TopMost = Not dl.TestMode

            ' The revision check comes before the statement-date check, so revision 2 with a
            ' statement date still prints as a quote but keeps the statement caption.
            If intRevisionNo > 0 Then
                .PrintMode = "Quote"
                .DocumentNo = strDocumentNo
                .RevisionNo = intRevisionNo
                .UDOOptions = New clsUDOOptions(dl, "Quote", "QT", strDocumentNo, "SA") With {.Template = strTemplate, .RevisionNo = intRevisionNo}

            ElseIf dtStatementDate = Nothing Then
                .PrintMode = "UDO"
                .DocumentNo = strDocumentNo

            Else
                ' Only remittances receive the paylist; plain statements leave it unset.
                If blnRemittance Then
                    .PrintMode = "Remittances"
                    .Paylist = strPaylist
                Else
                    .PrintMode = "Statements"
                End If
                .StatementDate = dtStatementDate
                .Ledger = strLedger
                .Account = strAccount
                .TranType = strTranType
                .HomeCurrency = strHomeCurrency
                .Currency = strCurrency
                .AsAtDate = dtAsAtDate
                .ExcludeStatus = strExcludeStatus
                .PostingNominal = strNominal
            End If
            ' Show is modeless, so this sub returns at once and keeps no reference to the form.
            .Show()
        End With

    End Sub


End Module
