' Fills the footer and total placeholders in the template text mstrData from the header values in
' the first row of the document's first table, passing each placeholder name and its column to
' ReplaceUDOtag. In price-list mode no placeholders are touched. When mstrCurrencyReport is not
' "N", VAT and gross are converted from home values by the document exchange rate, and the net
' columns switch to their document-currency versions. A check figure for the eBIS placeholder is
' built from every line's quantity and line number, the document date and the net value, but only
' when that placeholder appears in the text. The function always returns True.
Imports FenbeNix.Common
Imports Microsoft.Office.Interop

Partial Public Class clsNewUDO


#Region "Replace Footer and totals modules"

    Private Function ReplaceFooter() As Boolean
        Dim blnReturn As Boolean = False
        Dim strValue As String
        Dim strMask As String
        Dim rowMain As DataRow
        Dim dblTotalEBIS As Double
        Dim dblLineQty As Double
        Dim dblLineNo As Double
        Dim lLines As Long
        Dim i As Long
        Dim dtInvoice As Date
        Dim lDay As Long
        Dim lMonth As Long
        Dim lYear As Long
        Dim dblValue As Double
        Dim dblExchangeRate As Double
        Dim blnFound As Boolean

        ' Every header-level value below is read from this first row, so an empty table raises an
        ' exception here.
        rowMain = mdsDocument.Tables(0).Rows(0)

        'If Data got from stored procedure with parameter true
        If mblnIsPriceList Then

        Else
            ' Four-decimal mask used for the exchange rate shown beside the converted VAT.
            strMask = "###,##0.0000"

            ReplaceUDOtag(mstrData, "Authorisor", rowMain, "auth_id")
            ReplaceUDOtag(mstrData, "AuthorisorName", rowMain, "auth_name")
            ReplaceUDOtag(mstrData, "CreatorID", rowMain, "creator_id")
            ReplaceUDOtag(mstrData, "Creator", rowMain, "creator_name")
            ' These calls name the same placeholder column used elsewhere in this method wherever
            ' the value is supplied as the last argument instead of being read from a named
            ' column.
            ReplaceUDOtag(mstrData, "UserEmailFromDream", rowMain, "DummyQueryEndField", , , , , , mdl.UserEmail)
            ReplaceUDOtag(mstrData, "UserEmailFromSettings", rowMain, "DummyQueryEndField", , , , , , mstrMyEmail)

            ReplaceUDOtag(mstrData, "OV_Discount", rowMain, "doc_trade_discount", "##0.##")
            ReplaceUDOtag(mstrData, "CTotalNet", rowMain, "calc_home_net_value", mstrPriceMask)

            'Shows the "raw" Net figure, ignoring discounts
            ReplaceUDOtag(mstrData, "TotalNetDisc", rowMain, "original_total_net_value", mstrPriceMask)

            If mstrCurrencyReport = "N" Then
                ReplaceUDOtag(mstrData, "TotalVAT", rowMain, "home_vat_value", mstrPriceMask)
            Else

                ' Only these document types get the converted VAT and the exchange-rate
                ' placeholders. For any other type in currency mode, TotalVAT is left unreplaced.
                Select Case mstrDocumentType
                    Case "PI", "PC", "DB", "SI", "SC", "SO"
                        'Recalculating VAT this way, so it's related to the HOME VAT amount (and the exchange rate used will be applied)
                        dblValue = rowMain.Item("home_vat_value")
                        dblExchangeRate = rowMain.Item("document_exch_rate")

                        ' Example: home VAT 20 at rate 1.5 gives "30". The price mask is then
                        ' passed to ReplaceUDOtag as well.
                        strValue = Format(dblValue * dblExchangeRate)
                        ReplaceUDOtag(mstrData, "TotalVAT", rowMain, "DummyQueryEndField", mstrPriceMask, , , , , strValue)
                        strValue = Format(dblValue, mstrPriceMask)
                        ReplaceUDOtag(mstrData, "TotalHomeVAT", rowMain, "home_vat_value", mstrPriceMask)
                        strValue = Format(dblExchangeRate, strMask)
                        ReplaceUDOtag(mstrData, "ExchangeRateForVAT", rowMain, "document_exch_rate", strMask)
                End Select
            End If


            If mstrCurrencyReport = "N" Then
                ReplaceUDOtag(mstrData, "TotalGross", rowMain, "home_gross_value", mstrPriceMask)
                ' The gross total is kept in mdblTotalGross, with a null treated as 0. It is only
                ' updated in home-currency mode.
                If Not rowMain.IsNull("home_gross_value") Then
                    mdblTotalGross = Convert.ToDouble(rowMain.Item("home_gross_value"))
                Else
                    mdblTotalGross = 0
                End If
            Else
                dblValue = rowMain.Item("home_gross_value")
                dblExchangeRate = rowMain.Item("document_exch_rate")

                strValue = Format(dblValue * dblExchangeRate)
                ReplaceUDOtag(mstrData, "TotalGross", rowMain, "DummyQueryEndField", mstrPriceMask, , , , , strValue)
            End If

            If mstrCurrencyReport = "N" Then

                ReplaceUDOtag(mstrData, "NetRetailValue", rowMain, "net_retail_value", mstrPriceMask)
            Else
                ReplaceUDOtag(mstrData, "NetRetailValue", rowMain, "net_retail_value", mstrPriceMask)

            End If

            'Regardless the currency in use, Home or Document, it's already converted
            ReplaceUDOtag(mstrData, "Symbol", rowMain, "document_currency_symbol")
            ReplaceUDOtag(mstrData, "CurrencyTitle", rowMain, "document_currency_title")
            ReplaceUDOtag(mstrData, "Currency", rowMain, "document_currency")
            ReplaceUDOtag(mstrData, "HomeCurrency", rowMain, "home_currency")
            ReplaceUDOtag(mstrData, "HomeCurrencyTitle", rowMain, "home_currency_title")
            ReplaceUDOtag(mstrData, "Comments", rowMain, "document_comments")
            ReplaceUDOtag(mstrData, "InternalComments", rowMain, "internal_comments")
            ReplaceUDOtag(mstrData, "TaxCode", rowMain, "taxctrycode")
            ReplaceUDOtag(mstrData, "TaxNumber", rowMain, "taxnumber")

            ReplaceUDOtag(mstrData, "Terms", rowMain, "Terms_Message")
            ReplaceUDOtag(mstrData, "Transport", rowMain, "Transport_Message")

            ReplaceUDOtag(mstrData, "TotalMass", rowMain, "total_mass", "#,##0.0###")

            ' The Lines count is the number of rows in the whole table, which is the same count
            ' used as lLines in the eBIS calculation.
            strValue = mdsDocument.Tables(0).Rows.Count
            ReplaceUDOtag(mstrData, "Lines", rowMain, "DummyQueryEndField", , , , , , strValue)

            'Customer request (eBIS field)
            If mblnUseExcel = False Then

                ' The eBIS calculation runs only when its placeholder is still present in the
                ' text.
                If InStr(mstrData, strTagPrefix & "eBIS" & strTagSuffix) > 0 Then
                    lLines = mdsDocument.Tables(0).Rows.Count

                    dblTotalEBIS = 0
                    ' Rows are addressed from zero, hence i - 1. A null quantity or line number
                    ' counts as 0 for that line.
                    For i = 1 To lLines
                        If IsDBNull(mdsDocument.Tables(0).Rows(i - 1).Item("document_qty")) Then dblLineQty = 0 Else dblLineQty = mdsDocument.Tables(0).Rows(i - 1).Item("document_qty")
                        If IsDBNull(mdsDocument.Tables(0).Rows(i - 1).Item("line_no")) Then dblLineNo = 0 Else dblLineNo = mdsDocument.Tables(0).Rows(i - 1).Item("line_no")

                        dblTotalEBIS = dblTotalEBIS + (dblLineQty * dblLineNo)
                    Next

                    dblTotalEBIS = dblTotalEBIS * 7

                    dtInvoice = rowMain.Item("document_date")

                    lYear = Convert.ToInt16(Format(dtInvoice, "yyyy"))
                    ' Continuing the example with date 15/03/2024: 2024 - 49 = 1975, and adding 13
                    ' * 15 gives 2170.
                    dblTotalEBIS = lYear - dblTotalEBIS

                    lDay = Convert.ToInt16(Format(dtInvoice, "dd"))
                    dblTotalEBIS = dblTotalEBIS + 13 * lDay

                    If mblnUseExcel Then
                        mxl.Cells(1, 1).activate()
                        mxl.Cells.Find(What:=strTagPrefix & "TotalNet" & strTagSuffix, After:=mxl.ActiveCell).Activate()
                        blnFound = InStr(mxl.ActiveCell.Text, strTagPrefix & "TotalNet" & strTagSuffix) > 0
                    Else
                        blnFound = InStr(mstrData, strTagPrefix & "TotalNet" & strTagSuffix) > 0
                    End If
                    ' This test depends on TotalNet not yet having been replaced. TotalNet is
                    ' filled further down, so moving that replacement above this block would
                    ' change every eBIS value.
                    If blnFound Then
                        lMonth = Convert.ToInt16(Format(dtInvoice, "MM"))
                        ' Continuing the example with HOME_NET_VALUE 100: 2170 * (3 + 17 * 2 +
                        ' 500) = 2170 * 537 = 1165290. The home net value is used here even in
                        ' currency mode.
                        dblTotalEBIS = dblTotalEBIS * (lMonth + 17 * lLines + (5 * rowMain.Item("HOME_NET_VALUE")))
                    Else
                        dblTotalEBIS = dblTotalEBIS * (Convert.ToInt16(Format(dtInvoice, "MM")) + 17 * lLines)
                    End If

                    ' The fraction is dropped and only the last five characters are kept, so
                    ' 1165290 becomes "65290".
                    strValue = Right(Format(Math.Truncate(dblTotalEBIS)), 5)
                    ReplaceUDOtag(mstrData, "eBIS", rowMain, "DummyQueryEndField", , , , , , strValue)

                End If

            End If

            ' Home-currency mode uses the HOME and TOTAL columns, while the other mode uses the
            ' DOCUMENT columns for the same three placeholders.
            If mstrCurrencyReport = "N" Then
                ReplaceUDOtag(mstrData, "TotalNet", rowMain, "HOME_NET_VALUE", mstrPriceMask)
                ReplaceUDOtag(mstrData, "TotalNetExcCarr", rowMain, "TOTAL_NET_VALUE_EX_CARR", mstrPriceMask)
                ReplaceUDOtag(mstrData, "TotalNetCarr", rowMain, "TOTAL_NET_VALUE_CARR", mstrPriceMask)
            Else
                ReplaceUDOtag(mstrData, "TotalNet", rowMain, "DOCUMENT_NET_VALUE", mstrPriceMask)
                ReplaceUDOtag(mstrData, "TotalNetExcCarr", rowMain, "DOCUMENT_NET_VALUE_EX_CARR", mstrPriceMask)
                ReplaceUDOtag(mstrData, "TotalNetCarr", rowMain, "DOCUMENT_NET_VALUE_CARR", mstrPriceMask)
            End If

            ' The recipient comes from the class field rather than the data row.
            strValue = mstrDocumentSentTo
            ReplaceUDOtag(mstrData, "DocumentSentTo", rowMain, "DummyQueryEndField", , , , , , strValue)
            ReplaceUDOtag(mstrData, "DocumentContactName", rowMain, "CONTACT_NAME_DOC")
            ReplaceUDOtag(mstrData, "ContactNameDR1", rowMain, "CONTACT_NAME_DR1")
            ReplaceUDOtag(mstrData, "ContactNameDR2", rowMain, "CONTACT_NAME_DR2")
            ReplaceUDOtag(mstrData, "ContactNameDR3", rowMain, "CONTACT_NAME_DR3")
            ReplaceUDOtag(mstrData, "ContactNameDR4", rowMain, "CONTACT_NAME_DR4")
            ReplaceUDOtag(mstrData, "ContactNameDR5", rowMain, "CONTACT_NAME_DR5")
            ReplaceUDOtag(mstrData, "ContactNameDR6", rowMain, "CONTACT_NAME_DR6")
            ReplaceUDOtag(mstrData, "ContactNameAR1", rowMain, "CONTACT_NAME_AR1")
            ReplaceUDOtag(mstrData, "ContactNameAR2", rowMain, "CONTACT_NAME_AR2")
            ReplaceUDOtag(mstrData, "ContactNameAR3", rowMain, "CONTACT_NAME_AR3")
            ReplaceUDOtag(mstrData, "ContactNameAR4", rowMain, "CONTACT_NAME_AR4")
            ReplaceUDOtag(mstrData, "ContactNameAR5", rowMain, "CONTACT_NAME_AR5")
            ReplaceUDOtag(mstrData, "ContactNameAR6", rowMain, "CONTACT_NAME_AR6")
            ReplaceUDOtag(mstrData, "ContactNameAR7", rowMain, "CONTACT_NAME_AR7")
            ReplaceUDOtag(mstrData, "ContactNameAR8", rowMain, "CONTACT_NAME_AR8")

        End If

        blnReturn = True
        Return blnReturn
    End Function

#End Region


End Class
