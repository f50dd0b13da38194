' Fills footer tags in a print template for one document, whose header values are read from the
' first row of ids_Document. uf_footer works on the text in as_data, which is passed ByRef so that
' every ReplaceUDOtag call and the tax-detail helper act on the same text in turn. It picks home_
' or DOCUMENT_ columns according to mst_print.Currency_report. uf_MatrixFooter handles only
' document types SI and SC, computing discount, total, settlement discount and VAT analysis text
' itself and passing them in as explicit values. Both read shared class state such as mst_print,
' mcOpts, is_TagPrefix and is_TagSuffix, and both return 1 on every path that completes.
Imports Microsoft.Office.Interop
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports FenbeNix
Imports FenbeNix.Common
Imports FenbeNix.Common.ssString
Imports FenbeNix.Common.ssDataType
Imports FenbeNix.Common.ssApplicationEngine
Imports FenbeNix.Common.ssDatabaseServices
Imports FenbeNix.Common.Globalisation
Imports FenbeNix.Common.FileStream
Imports System.Data.SqlClient
Imports FenbeNix.Common.ssGDI
Imports FenbeNix.Common.clsPrintShared
Imports FenbeNix.Common.clsTaltavelLookups
Imports FenbeNix.Common.Printing
Imports System.IO.Ports
Imports FenbeNix.Common.clsLocalisation
Imports FenbeNix.Common.ssUtility
Partial Public Class clsUDO

#Region "OuterReports.pbl"

    ''' <summary>
    ''' Replaces the footer tags in as_data in a fixed order and always returns 1. The eBIS block
    ''' must run before TotalNet is replaced further down, because it checks whether the TotalNet
    ''' tag is still present in the text.
    ''' </summary>
    Public Function uf_footer(ByVal dl As clsDatabaseLogon _
                            , ByVal ads_document As DataSet _
                            , ByRef as_data As String _
                            , ByVal as_pricemask As String _
                            , ByVal cPXWF As clsPXWorkflowSettings _
                            , ByVal cPXSS As clsPXSystemSettings) As Integer

        Dim ls_value As String
        Dim lda_totalnet As Double
        Dim ldb_value As Double
        Dim ldb_value2 As Double

        Dim ls_linecount As String
        Dim ls_exchratemask As String

        Dim ldt_temp As DateTime
        Dim li_language As Integer
        Dim li_noOfPages As Integer

        Dim ll_linecount As Long
        Dim ll_loop As Long

        Dim LongRtnValue As Boolean

        Dim dr_temp As DataRow

        ' Header values come from the class-level ids_Document, not from ads_document;
        ' ads_document is used only for its line rows (the line count and the eBIS loop).
        dr_temp = ids_Document.Tables(0).Rows(0)
        ' Four decimal places: for example, 1.23456 is shown as 1.2346, and 12345.6 is shown as
        ' 12,345.6000.
        ls_exchratemask = "###,##0.0000"

        'Replace special fields on the footer
        ReplaceUDOtag(dl, as_data, "Authorisor", dr_temp, "auth_id")
        ReplaceUDOtag(dl, as_data, "AuthorisorName", dr_temp, "auth_name")
        ReplaceUDOtag(dl, as_data, "CreatorID", dr_temp, "creator_id")
        ReplaceUDOtag(dl, as_data, "Creator", dr_temp, "creator_name")
        ' When the column is DummyQueryEndField, the text to insert is passed as the last optional
        ' argument. This is how values that are not row columns, such as these email addresses,
        ' reach the template.
        ReplaceUDOtag(dl, as_data, "UserEmailFromDream", dr_temp, "DummyQueryEndField", , , , , , dl.UserEmail)
        ReplaceUDOtag(dl, as_data, "UserEmailFromSettings", dr_temp, "DummyQueryEndField", , , , , , mcOpts.MyEmailAddress)
        ReplaceUDOtag(dl, as_data, "OV_Discount", dr_temp, "doc_trade_discount", "##0.##")

        'CTotalNet = Total Home Net ex discount
        ReplaceUDOtag(dl, as_data, "CTotalNet", dr_temp, "calc_home_net_value", as_pricemask)

        'TotalNetDisc = Total Net ex discount
        ReplaceUDOtag(dl, as_data, "TotalNetDisc", dr_temp, "original_total_net_value", as_pricemask)

        'TOTAL VAT
        'Use home currency values for VAT
        'included total home vat in calculation of total vat
        If mst_print.Currency_report = "N" Then
            ' With Currency_report "N", VAT is taken straight from the home value. In the other
            ' mode, only the document types listed below set TotalVAT here, so for any other type
            ' the TotalVAT tag is left for later code or left as it is.
            ReplaceUDOtag(dl, as_data, "TotalVAT", dr_temp, "home_vat_value", as_pricemask)
        Else
            Select Case mst_print.Document_Type
                Case "PI", "PC", "DB", "SI", "SC", "SO"
                    ' Both columns are read without a null check, so a null home_vat_value or
                    ' document_exch_rate fails on this conversion for these document types.
                    ldb_value = dr_temp("home_vat_value")
                    ldb_value2 = dr_temp("document_exch_rate")
                    ls_value = Format(ldb_value * ldb_value2)
                    ReplaceUDOtag(dl, as_data, "TotalVAT", dr_temp, "DummyQueryEndField", as_pricemask, , , , , ls_value)

                    ls_value = Format(ldb_value, as_pricemask)
                    ReplaceUDOtag(dl, as_data, "TotalHomeVAT", dr_temp, "home_vat_value", as_pricemask)
                    ls_value = Format(ldb_value2, ls_exchratemask)
                    ReplaceUDOtag(dl, as_data, "ExchangeRateForVAT", dr_temp, "document_exch_rate", ls_exchratemask)
            End Select

        End If

        ' mdblTotalGross is only refreshed in home-currency mode; in the other mode it keeps
        ' whatever value it had before.
        If mst_print.Currency_report = "N" Then
            ReplaceUDOtag(dl, as_data, "TotalGross", dr_temp, "home_gross_value", as_pricemask)
            If Not dr_temp.IsNull("home_gross_value") Then
                mdblTotalGross = Convert.ToDouble(dr_temp("home_gross_value"))
            Else
                mdblTotalGross = 0
            End If
        Else
            ReplaceUDOtag(dl, as_data, "TotalGross", dr_temp, "DOCUMENT_GROSS_VALUE", as_pricemask)
        End If

        If mst_print.Currency_report = "N" Then
            ReplaceUDOtag(dl, as_data, "NetRetailValue", dr_temp, "net_retail_value", as_pricemask)
        Else
            ReplaceUDOtag(dl, as_data, "NetRetailValue", dr_temp, "net_retail_value", as_pricemask)
        End If

        ReplaceUDOtag(dl, as_data, "Symbol", dr_temp, "document_currency_symbol")

        'Print a word to describe the currency
        ReplaceUDOtag(dl, as_data, "CurrencyTitle", dr_temp, "document_currency_title")


        ReplaceUDOtag(dl, as_data, "Currency", dr_temp, "document_currency")
        ReplaceUDOtag(dl, as_data, "HomeCurrency", dr_temp, "home_currency")
        ReplaceUDOtag(dl, as_data, "HomeCurrencyTitle", dr_temp, "home_currency_title")

        ReplaceUDOtag(dl, as_data, "Comments", dr_temp, "document_comments")
        ReplaceUDOtag(dl, as_data, "InternalComments", dr_temp, "internal_comments")

        ReplaceUDOtag(dl, as_data, "TaxCode", dr_temp, "taxctrycode")
        ReplaceUDOtag(dl, as_data, "TaxNumber", dr_temp, "taxnumber")
        'call function to pass back vars for symbol, vat rate, goods vat and vat value
        If mst_print.blnUseExcel = True Then
            ' The Excel path receives only the document number and works on the workbook, while
            ' the text path gets as_data ByRef so tax details are written into the same template
            ' text.
            uf_taxdetailsExcel(dl, mst_print.document_no)
        Else
            uf_taxdetails(dl, as_data, ads_document, as_pricemask)
        End If
        ReplaceUDOtag(dl, as_data, "Terms", dr_temp, "Terms_Message")
        ReplaceUDOtag(dl, as_data, "Transport", dr_temp, "Transport_Message")

        'get mass dpo from system setting
        li_language = mcOpts.DPsOnMass
        ' Builds the mass format from the configured number of decimal places. For example,
        ' DPsOnMass of 3 gives "0.000", and 0 or a negative value gives "0", so whole numbers are
        ' shown.
        ls_value = "0"
        If li_language > 0 Then
            ls_value += "."
            For li_noOfPages = 1 To li_language
                ls_value += "0"
            Next li_noOfPages
        End If

        ReplaceUDOtag(dl, as_data, "TotalMass", dr_temp, "total_mass", ls_value)

        ' The line count is the number of rows in the document's line table, converted to text and
        ' inserted as an explicit value.
        ls_linecount = ads_document.Tables(0).Rows.Count
        ReplaceUDOtag(dl, as_data, "Lines", dr_temp, "DummyQueryEndField", , , , , , ls_linecount)

        If mst_print.blnUseExcel = False Then
            ' The eBIS value is only computed when the template actually contains the eBIS tag.
            If InStr(as_data, is_TagPrefix & "eBIS" & is_TagSuffix) > 0 Then
                ll_linecount = ads_document.Tables(0).Rows.Count

                lda_totalnet = 0
                For ll_loop = 1 To ll_linecount
                    If IsDBNull(ads_document.Tables(0).Rows(CInt(ll_loop - 1))("document_qty")) Then
                        ldb_value = 0
                    Else
                        ldb_value = CDbl(ads_document.Tables(0).Rows(CInt(ll_loop - 1))("document_qty"))
                    End If

                    If IsDBNull(ads_document.Tables(0).Rows(CInt(ll_loop - 1))("line_no")) Then
                        ldb_value2 = 0
                    Else
                        ldb_value2 = CDbl(ads_document.Tables(0).Rows(CInt(ll_loop - 1))("line_no"))
                    End If

                    lda_totalnet = lda_totalnet + (ldb_value * ldb_value2)
                Next
                ' Continuing the example, 7 × 7 = 49. With a yyyy part of 2000 and a dd part of
                ' 10, the result becomes 2000 − 49 + 13 × 10 = 2081.
                lda_totalnet = 7 * lda_totalnet

                ldt_temp = dr_temp("document_date")
                li_noOfPages = Convert.ToInt16(Format(ldt_temp, "yyyy"))
                lda_totalnet = li_noOfPages - lda_totalnet
                li_noOfPages = Convert.ToInt16(Format(ldt_temp, "dd"))
                lda_totalnet = lda_totalnet + (13 * li_noOfPages)

                If mst_print.blnUseExcel Then
                    With mxl
                        .Cells(1, 1).activate()
                        .Cells.Find(is_TagPrefix & "TotalNet" & is_TagSuffix, .ActiveCell).Activate()
                        LongRtnValue = InStr(.ActiveCell.Text, is_TagPrefix & "TotalNet" & is_TagSuffix) > 0
                    End With
                Else
                    LongRtnValue = InStr(as_data, is_TagPrefix & "TotalNet" & is_TagSuffix) > 0
                End If
                ' The TotalNet tag is still in as_data at this point, so its presence decides
                ' whether 5 × HOME_NET_VALUE is added to the multiplier. In the example without
                ' that tag, an MM part of 2 and 2 lines give 2081 × (2 + 34) = 74916.
                If LongRtnValue Then
                    li_noOfPages = Convert.ToInt16(Format(ldt_temp, "MM"))
                    lda_totalnet = lda_totalnet * (li_noOfPages + (17 * ll_linecount) + (5 * dr_temp("HOME_NET_VALUE")))
                Else
                    li_noOfPages = Convert.ToInt16(Format(ldt_temp, "MM"))
                    lda_totalnet = lda_totalnet * (li_noOfPages + (17 * ll_linecount))
                End If
                ' The fraction is dropped and only the last five characters are kept, so 74916
                ' stays "74916" and 1234567 becomes "34567". A result shorter than five characters
                ' is kept whole.
                ls_value = Right(Format(Math.Truncate(lda_totalnet), ""), 5)

                ReplaceUDOtag(dl, as_data, "eBIS", dr_temp, "DummyQueryEndField", , , , , , ls_value)
            End If
        End If

        ' Net totals, including the split into excluding-carriage and carriage amounts, come from
        ' home columns in "N" mode and from document-currency columns otherwise.
        If mst_print.Currency_report = "N" Then
            ReplaceUDOtag(dl, as_data, "TotalNet", dr_temp, "HOME_NET_VALUE", as_pricemask)
            ReplaceUDOtag(dl, as_data, "TotalNetExcCarr", dr_temp, "TOTAL_NET_VALUE_EX_CARR", as_pricemask)
            ReplaceUDOtag(dl, as_data, "TotalNetCarr", dr_temp, "TOTAL_NET_VALUE_CARR", as_pricemask)
        Else
            ReplaceUDOtag(dl, as_data, "TotalNet", dr_temp, "DOCUMENT_NET_VALUE", as_pricemask)
            ReplaceUDOtag(dl, as_data, "TotalNetExcCarr", dr_temp, "DOCUMENT_NET_VALUE_EX_CARR", as_pricemask)
            ReplaceUDOtag(dl, as_data, "TotalNetCarr", dr_temp, "DOCUMENT_NET_VALUE_CARR", as_pricemask)
        End If

        ' Normalises a missing recipient to an empty string, so the DocumentSentTo tag is always
        ' replaced, with blank text when nothing was recorded.
        If Me.mstrDocumentSentTo Is Nothing Then mstrDocumentSentTo = ""
        ls_value = mstrDocumentSentTo
        ReplaceUDOtag(dl, as_data, "DocumentSentTo", dr_temp, "DummyQueryEndField", "", , , , , ls_value)


        ReplaceUDOtag(dl, as_data, "DocumentContactName", dr_temp, "CONTACT_NAME_DOC")
        ReplaceUDOtag(dl, as_data, "ContactNameDR1", dr_temp, "CONTACT_NAME_DR1")
        ReplaceUDOtag(dl, as_data, "ContactNameDR2", dr_temp, "CONTACT_NAME_DR2")
        ReplaceUDOtag(dl, as_data, "ContactNameDR3", dr_temp, "CONTACT_NAME_DR3")
        ReplaceUDOtag(dl, as_data, "ContactNameDR4", dr_temp, "CONTACT_NAME_DR4")
        ReplaceUDOtag(dl, as_data, "ContactNameDR5", dr_temp, "CONTACT_NAME_DR5")
        ReplaceUDOtag(dl, as_data, "ContactNameDR6", dr_temp, "CONTACT_NAME_DR6")

        ReplaceUDOtag(dl, as_data, "ContactNameAR1", dr_temp, "CONTACT_NAME_AR1")
        ReplaceUDOtag(dl, as_data, "ContactNameAR2", dr_temp, "CONTACT_NAME_AR2")
        ReplaceUDOtag(dl, as_data, "ContactNameAR3", dr_temp, "CONTACT_NAME_AR3")
        ReplaceUDOtag(dl, as_data, "ContactNameAR4", dr_temp, "CONTACT_NAME_AR4")
        ReplaceUDOtag(dl, as_data, "ContactNameAR5", dr_temp, "CONTACT_NAME_AR5")
        ReplaceUDOtag(dl, as_data, "ContactNameAR6", dr_temp, "CONTACT_NAME_AR6")
        ReplaceUDOtag(dl, as_data, "ContactNameAR7", dr_temp, "CONTACT_NAME_AR7")
        ReplaceUDOtag(dl, as_data, "ContactNameAR8", dr_temp, "CONTACT_NAME_AR8")

        Return 1

    End Function


    ''' <summary>
    ''' Only SI and SC documents get any replacements; every other type returns 1 at once and leaves
    ''' as_data unchanged. as_quantitymask is not used here.
    ''' </summary>
    Public Function uf_MatrixFooter(ByVal dl As clsDatabaseLogon _
        , ByVal ads_document As DataSet _
        , ByRef as_data As String _
        , ByVal as_pricemask As String _
        , ByVal as_quantitymask As String) As Integer
        Dim dr_temp As DataRow
        Dim ls_document_type As String

        Dim ls_exchratemask As String
        Dim ld_TermRate As Double = Nothing

        ls_exchratemask = "###,##0.0000"

        ' The document type is read from the header row, not from mst_print.Document_Type as
        ' uf_footer does.
        dr_temp = ids_Document.Tables(0).Rows(0)
        ls_document_type = dr_temp("document_type")
        Select Case ls_document_type
            Case "SI", "SC"
                Dim lda_TotalNet As Double
                ' HOME_NET_VALUE, ORIGINAL_TOTAL_NET_VALUE and HOME_VAT_VALUE are converted
                ' without null checks, so a null in any of them fails here.
                lda_TotalNet = CDbl(dr_temp("HOME_NET_VALUE"))

                Dim lda_OriginalTotalNet As Double
                lda_OriginalTotalNet = CDbl(dr_temp("ORIGINAL_TOTAL_NET_VALUE"))

                Dim lda_TotalGoods As Double

                Dim lda_TotalVAT As Double
                lda_TotalVAT = CDbl(dr_temp("HOME_VAT_VALUE"))

                Dim ls_Discount As String
                Dim ls_DiscountAmt As String
                Dim ls_TotalGoods As String
                Dim ls_TotalVAT As String
                Dim ls_Total As String
                'TOTAL GOODS
                'Use home currency values for VAT
                If mst_print.Currency_report = "N" Then
                    ReplaceUDOtag(dl, as_data, "TotalGoods", dr_temp, "ORIGINAL_TOTAL_NET_VALUE", as_pricemask)
                    ReplaceUDOtag(dl, as_data, "TotalVAT", dr_temp, "HOME_VAT_VALUE", as_pricemask)
                Else

                    Dim ldb_value2 As Double
                    ' The rate multiplies the home values. For example, goods of 1000 at a rate of
                    ' 1.2 give 1200, and all later discount and total figures then use the
                    ' converted amounts.
                    ldb_value2 = CDbl(dr_temp("document_exch_rate"))
                    ' In document-currency mode, the converted goods value is what the discount,
                    ' Total and settlement discount below are based on. lda_TotalNet is converted
                    ' to document currency as well.
                    lda_OriginalTotalNet = lda_OriginalTotalNet * ldb_value2
                    lda_TotalNet = lda_TotalNet * ldb_value2
                    ls_TotalGoods = lda_OriginalTotalNet.ToString
                    ReplaceUDOtag(dl, as_data, "TotalGoods", dr_temp, "DummyQueryEndField", as_pricemask, , , , , ls_TotalGoods)

                    lda_TotalVAT = lda_TotalVAT * ldb_value2
                    ls_TotalVAT = lda_TotalVAT.ToString
                    ReplaceUDOtag(dl, as_data, "TotalVAT", dr_temp, "DummyQueryEndField", as_pricemask, , , , , ls_TotalVAT)
                End If

                Dim lda_DiscountAmt As Double
                Dim lda_DiscountPercent As Double
                If dr_temp.IsNull("DOC_TRADE_DISCOUNT") Then
                    lda_DiscountPercent = 0
                Else
                    lda_DiscountPercent = CDbl(dr_temp("DOC_TRADE_DISCOUNT"))
                End If

                ' A zero or null trade discount blanks both the label and the amount, and nothing
                ' is subtracted from goods.
                If lda_DiscountPercent = 0 Then
                    ls_Discount = ""
                    lda_DiscountAmt = 0
                    ls_DiscountAmt = ""
                Else
                    ls_Discount = lda_DiscountPercent.ToString + "% Discount"
                    ' The amount starts as the percentage of the original goods, then absorbs any
                    ' difference to the net value. For example, 10% of 1000 is 100, plus 1000 −
                    ' 100 − 880 = 20, which gives 120. As a result, TotalGoods below always equals
                    ' lda_TotalNet when a discount is set.
                    lda_DiscountAmt = (lda_OriginalTotalNet * lda_DiscountPercent) / 100
                    lda_DiscountAmt += lda_OriginalTotalNet - lda_DiscountAmt - lda_TotalNet
                    ls_DiscountAmt = lda_DiscountAmt.ToString
                End If
                ReplaceUDOtag(dl, as_data, "DiscLabel", dr_temp, "DummyQueryEndField", , , , , , ls_Discount)
                ReplaceUDOtag(dl, as_data, "Discount", dr_temp, "DummyQueryEndField", as_pricemask, , , , , ls_DiscountAmt)


                'TOTAL
                lda_TotalGoods = lda_OriginalTotalNet - lda_DiscountAmt

                Dim lda_SettleDis As Double

                ' Total is the goods after discount plus VAT. For example, 880 + 176 gives 1056,
                ' which is passed as an unformatted string together with the price mask.
                ls_Total = (lda_TotalGoods + lda_TotalVAT).ToString
                ReplaceUDOtag(dl, as_data, "Total", dr_temp, "DummyQueryEndField", as_pricemask, , , , , ls_Total)

                'SettlementDiscount
                Dim ld_TermCode As String
                Dim ls_sqlsyntax As String
                Dim ds_part As DataTable


                ld_TermCode = ""
                ' Selects the account's term rows, ordered by a composite key. The terms code
                ' ranks as O=1, N=2, M=3 and any other as 4, then months ×10, days ×100 and rate
                ' ×10000 are added, so the row with the lowest key comes first. Single quotes in
                ' LEDGER and ACCOUNT are doubled before they are placed in the literal text.
                ls_sqlsyntax = "SELECT N.ACCOUNT," & vbCrLf
                ls_sqlsyntax += " N.LEDGER," & vbCrLf
                ls_sqlsyntax += " (CASE TERMS WHEN 'O' THEN 1 WHEN 'N' THEN 2 WHEN 'M' THEN 3 ELSE 4 END) + TERMMONTHS * 10 + TERMDAYS * 100 + TERMRATE * 10000," & vbCrLf
                ls_sqlsyntax += " CAST(N.TERMS AS VARCHAR(2)) AS TERMS_CODE," & vbCrLf
                ls_sqlsyntax += " N.TERMMONTHS," & vbCrLf
                ls_sqlsyntax += " N.TERMDAYS," & vbCrLf
                ls_sqlsyntax += " N.TERMRATE" & vbCrLf
                ls_sqlsyntax += " FROM SQSDBA.D_NAMETERMS N" & vbCrLf
                ls_sqlsyntax += " WHERE N.LEDGER = '" & dr_temp("LEDGER").ToString().Replace("'", "''") & "'" & vbCrLf
                ls_sqlsyntax += " AND N.ACCOUNT = '" & dr_temp("ACCOUNT").ToString().Replace("'", "''") & "'" & vbCrLf
                ls_sqlsyntax += " ORDER BY (CASE TERMS WHEN 'O' THEN 1 WHEN 'N' THEN 2 WHEN 'M' THEN 3 ELSE 4 END) + TERMMONTHS * 10 + TERMDAYS * 100 + TERMRATE * 10000"
                ds_part = ssDatabaseServices.ssGetDataTable(dl, ld_TermCode, ls_sqlsyntax)
                ' Only the first row's TERMRATE is kept. If the table comes back with no rows,
                ' ld_TermRate stays 0 and the settlement discount is formatted as zero; "0.00" is
                ' used only when no table is returned at all.
                If Not ds_part Is Nothing Then
                    Dim i As Integer
                    For i = 0 To ds_part.Rows.Count - 1
                        If i = 0 Then
                            ld_TermRate = ds_part.Rows(i).Item("TERMRATE")
                        End If
                    Next
                    ' For example, goods of 880 at a term rate of 2.5 give 880 / 100 × 2.5 = 22.
                    lda_SettleDis = lda_TotalGoods / 100 * ld_TermRate
                    ls_DiscountAmt = Format(lda_SettleDis, as_pricemask)
                Else
                    ls_DiscountAmt = "0.00"
                End If
                ReplaceUDOtag(dl, as_data, "SettleDis", dr_temp, "DummyQueryEndField", , , , , , ls_DiscountAmt)

                'VAT_Analysis == tds_document_vat_analysis

                Dim VatCodeString As String
                Dim VatRate As String = ""
                Dim VatValue As String = ""
                Dim VatGoodsString As String = ""
                VatCodeString = ""
                VatRate = ""
                VatValue = ""
                VatGoodsString = ""


                ' Each VAT analysis row adds one entry to four parallel strings, so the nth line
                ' of VAT_Code, VAT_Rate, VAT_Goods and VAT_Value all describe the same row. With
                ' no rows, all four tags are replaced with empty text.
                ds_part = clsTaltavelLookups.GetDocumentVATAnalysis(dl, dr_temp("DOCUMENT_NO"))
                Dim cnt As Integer
                For cnt = 0 To ds_part.Rows.Count - 1

                    ' 1. Accumulate VAT rates, values and goods information
                    ' 2. Split lines for zero VAT by including same info for each line
                    VatCodeString += ds_part.Rows.Item(cnt).Item("TAX_CODE")
                    ' A separator of is_NewLine plus a space goes between entries but not after
                    ' the last one. For example, rows for codes A and B give "A", is_NewLine, "
                    ' B".
                    If cnt < ds_part.Rows.Count - 1 Then VatCodeString += is_NewLine + " "
                    VatRate += Format(ds_part.Rows.Item(cnt).Item("TAX_RATE"), as_pricemask)
                    If cnt < ds_part.Rows.Count - 1 Then VatRate += is_NewLine + " "
                    VatGoodsString += Format(ds_part.Rows.Item(cnt).Item("GOODS_VALUE"), as_pricemask)
                    If cnt < ds_part.Rows.Count - 1 Then VatGoodsString += is_NewLine + " "
                    VatValue += Format(ds_part.Rows.Item(cnt).Item("VAT_VALUE"), as_pricemask)
                    If cnt < ds_part.Rows.Count - 1 Then VatValue += is_NewLine + " "
                Next
                ReplaceUDOtag(dl, as_data, "VAT_Code", dr_temp, "DummyQueryEndField", , , , , , VatCodeString)
                ReplaceUDOtag(dl, as_data, "VAT_Rate", dr_temp, "DummyQueryEndField", , , , , , VatRate)
                ReplaceUDOtag(dl, as_data, "VAT_Goods", dr_temp, "DummyQueryEndField", , , , , , VatGoodsString)
                ReplaceUDOtag(dl, as_data, "VAT_Value", dr_temp, "DummyQueryEndField", , , , , , VatValue)

            Case Else
                Return 1
        End Select

        Return 1
    End Function

#End Region

End Class
