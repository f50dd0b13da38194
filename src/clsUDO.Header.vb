' Fills the tags of a print template, held in one string, with values from the first row of the
' document data set and from a few database lookups. uf_ReplaceHeaderAndFooter is the entry point.
' It runs the address replacements, then either the matrix header and footer pair or the standard
' sequence: a-address, header, Excel comments, then footer. Each step is handed the same text.
' uf_header and uf_Matrixheader read their row from the class field ids_Document and branch on
' shared print state in mst_print: document type, Excel use and text use. CloseWorkBookIfOpen
' closes a workbook in the Excel instance mxl, found by its file name.
Imports System.Data.OleDb

Imports FenbeNix.Common
Imports FenbeNix.Common.clsPrintShared

Partial Public Class clsUDO

    ''' <summary>
    ''' Dir reduces the full path to the bare file name of a matching file, which is the key the
    ''' Excel Workbooks collection uses. Any exception is swallowed, so a missing file or a workbook
    ''' that is not open makes this a silent no-op.
    ''' </summary>
    Private Sub CloseWorkBookIfOpen(ByVal strWorkbook As String)
        Try
            Dim strWB As String

            strWB = Dir(strWorkbook)

            mxl.Workbooks(strWB).Close()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Returns -1 without touching the text when table 0 of ads_document has no rows, and 1
    ''' otherwise. The later steps read ids_Document rather than this parameter, so the row check
    ''' only guards on ads_document. The address calls run on both the matrix path and the standard
    ''' path.
    ''' </summary>
    Public Function uf_ReplaceHeaderAndFooter(ByVal dl As FenbeNix.Common.clsDatabaseLogon, ByVal ads_document As DataSet, ByRef as_data As String, ByVal as_pricemask As String, ByVal as_quantitymask As String, ByVal ab_matrixprint As Boolean, ByVal as_datemask As String, ByVal cPXWF As clsPXWorkflowSettings, ByVal cPXSS As clsPXSystemSettings) As Integer
        ' If the dataset is empty quit the function

        If ads_document.Tables(0).Rows.Count = 0 Then Return -1

        uf_d_address(ads_document, as_data)

        uf_i_address(ads_document, as_data)

        ' Matrix printing takes the matrix header and footer only. It skips the a-address, the
        ' standard header, the comments and the standard footer, which all sit in the Else branch.
        If (ab_matrixprint) Then
            uf_Matrixheader(dl, ads_document, as_data)
            uf_MatrixFooter(dl, ads_document, as_data, as_pricemask, as_quantitymask)
        Else
            uf_a_address(ads_document, as_data)

            uf_header(dl, ads_document, as_data, as_datemask, cPXWF, cPXSS)

            ' Comments are replaced only for Excel output, keyed by the print state's document
            ' number and the first row of ads_document. This runs after the header and before the
            ' footer.
            If mst_print.blnUseExcel Then
                Dim ldr As DataRow
                ldr = ads_document.Tables(0).Rows(0)
                uf_ReplaceComments(dl, mst_print.document_no, as_data, ldr)
            End If

            uf_footer(dl, ads_document, as_data, as_pricemask, cPXWF, cPXSS)
        End If

        Return 1
    End Function
    ''' <summary>
    ''' Works on row 0 of ids_Document, not of ads_document, so that table must hold at least one
    ''' row before this is called. Most tags come from one ReplaceUDOtag call each, pairing a tag
    ''' name with a column of that row. A few are computed here first: location descriptions,
    ''' country short codes, the home address, the software version and the mapped status. These are
    ''' passed in the eleventh argument. Always returns 1.
    ''' </summary>
    Public Function uf_header(ByVal dl As FenbeNix.Common.clsDatabaseLogon, ByVal ads_document As DataSet, ByRef as_data As String, ByVal as_datemask As String, ByVal cPXWF As clsPXWorkflowSettings, ByVal cPXSS As clsPXSystemSettings) As Integer
        Dim lds_dummy As DataSet
        Dim strS As String
        Dim ls_err As String
        Dim ls_sql As String
        Dim ls_location As String
        Dim lStartClause As Boolean = False
        Dim ls_DocumentNo As String
        Dim ls_ParentDocument As String
        Dim ldr_document As DataRow

        'PWMOD-677 - Replace the document reference
        ldr_document = ids_Document.Tables(0).Rows(0)

        'PCS Version
        ReplaceUDOtag(dl, as_data, "TaltavelCSVersion", ldr_document, "TaltavelCSVersion", "", False, False, "", False, "", "", "", False)

        ' The ledger, account and account reference tags all use the plain form of the call, with
        ' no mask, no flags and no supplied value.
        ReplaceUDOtag(dl, as_data, "Ledger", ldr_document, "ledger", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "Nominal", ldr_document, "nominal", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "AccountNumber", ldr_document, "account", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "AccountTitle", ldr_document, "account_title", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "AccountURL", ldr_document, "account_url", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "AccountComments", ldr_document, "account_comments", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "AccountReference1", ldr_document, "account_reference_1", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "AccountReference2", ldr_document, "account_reference_2", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "AccountReference3", ldr_document, "account_reference_3", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "AccountReference4", ldr_document, "account_reference_4", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "AccountReference5", ldr_document, "account_reference_5", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "AccountReference6", ldr_document, "account_reference_6", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "AccountReference7", ldr_document, "account_reference_7", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "AccountReference8", ldr_document, "account_reference_8", "", False, False, "", False, "", "", "", False)

        ReplaceUDOtag(dl, as_data, "PaymentTerms", ldr_document, "PAYMENT_TERM", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "Contact", ldr_document, "contact", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "FaxNumber", ldr_document, "faxno", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "TelephoneNumber", ldr_document, "telephone", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "Company", ldr_document, "company", "", False, False, "", False, "", "", "", False)
        ' The document number is read straight from the row without a null check, so a null
        ' document_no would fail the string conversion here.
        ls_DocumentNo = ldr_document.Item("document_no")
        'new document no tag to give full reference for parent orders to appear on reversals.
        ReplaceUDOtag(dl, as_data, "DocumentNumber", ldr_document, "document_no", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "Replaces", ldr_document, "replaces_doc_no", "", False, False, "", False, "", "", "", False)

        ' Quote documents (type QT) skip the ParentDocument tag. They also skip the stock,
        ' sub-location and transfer location tags and the packed-with value further down.
        If Not mst_print.Document_Type = "QT" Then
            ReplaceUDOtag(dl, as_data, "ParentDocument", ldr_document, "parent_document_no", "", False, False, "", False, "", "", "", False)
            'Document No reference only needs to be replaced if not replaced from the subreport
            If Not ldr_document.IsNull("parent_document_no") Then
                ls_ParentDocument = ldr_document.Item("parent_document_no")
            End If
        End If

        ls_location = "Development"

        If Not mst_print.blnUseExcel Then
            If InStr(as_data, is_TagPrefix & "Parent") > 0 Then

            End If
        End If

        ' Code for writing the information into the Excel Document Properties Document Summary Information:
        ' 1) Document Title for the Excel document
        ' 2) Company for the Excel document
        ' 3) Representing the Document Type using Title -> Document Title, Company -> Buying Division -> Description
        If mst_print.blnUseExcel Then
            ' A null column becomes an empty string, so the property fields are always assigned
            ' when Excel is in use.
            If ldr_document.IsNull("document_title") Then
                mstrPropsTitle = ""
            Else
                mstrPropsTitle = ldr_document.Item("document_title")
            End If
            If ldr_document.IsNull("division_name") Then
                mstrPropsCompany = ""
            Else
                mstrPropsCompany = ldr_document.Item("division_name")
            End If
        End If

        ' DocumentReference and Reference both take the reference column, so either spelling in a
        ' template is filled.
        ReplaceUDOtag(dl, as_data, "DocumentTitle", ldr_document, "document_title", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "Department", ldr_document, "department", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "DepartmentName", ldr_document, "department_name", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "Division", ldr_document, "division", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "DivisionName", ldr_document, "division_name", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "DocumentReference", ldr_document, "reference", "", False, False, "", False, "", "", "", False)
        'PWMOD - Replace both reference tags, they need to be removed from the object text
        ReplaceUDOtag(dl, as_data, "Reference", ldr_document, "reference", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "DocumentReference1", ldr_document, "documents_reference_1", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "DocumentReference2", ldr_document, "documents_reference_2", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "DocumentReference3", ldr_document, "documents_reference_3", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "DocumentReference4", ldr_document, "documents_reference_4", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "DocumentReference5", ldr_document, "documents_reference_5", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "DocumentReference6", ldr_document, "documents_reference_6", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "DeliveryReference", ldr_document, "delivery_reference", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "CollectionReference", ldr_document, "collection_reference", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "ParentOrderNo", ldr_document, "parent_order_no", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "ContactDetails", ldr_document, "contact_details", "", False, False, "", False, "", "", "", False)

        ' Every date tag passes as_datemask as the format argument. The status tags below use
        ' none.
        ReplaceUDOtag(dl, as_data, "DocumentDate", ldr_document, "document_date", as_datemask, False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "DeliveryDate", ldr_document, "documents_delivery_date", as_datemask, False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "DueDate", ldr_document, "due_date", as_datemask, False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "PostedDate", ldr_document, "posted_date", as_datemask, False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "CreatedDate", ldr_document, "created_date", as_datemask, False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "AuthorisedDate", ldr_document, "authorised_date", as_datemask, False, False, "", False, "", "", "", False)

        ' Both start-date tags set the first of the two flag arguments and both end-date tags set
        ' the second. All other date tags in this method leave both flags False.
        ReplaceUDOtag(dl, as_data, "DocRefStartDate", ldr_document, "start_date", as_datemask, True, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "DocRefEndDate", ldr_document, "end_date", as_datemask, False, True, "", False, "", "", "", False)

        ReplaceUDOtag(dl, as_data, "StartDate", ldr_document, "contract_start", as_datemask, True, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "EndDate", ldr_document, "contract_end", as_datemask, False, True, "", False, "", "", "", False)

        ' The two status tags differ from the plain form only by the "D" in the ninth argument.
        ReplaceUDOtag(dl, as_data, "DocumentStatus", ldr_document, "document_status", "", False, False, "D", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "DocumentInvoiceStatus", ldr_document, "invoice_status", "", False, False, "D", False, "", "", "", False)

        ReplaceUDOtag(dl, as_data, "ZeroValueReason", ldr_document, "ZERO_VALUE_REASON", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "ConfirmationDate", ldr_document, "CONFIRMATION_DATE", as_datemask, False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "ConsignorName", ldr_document, "CONSIGNOR_NAME", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "ConsignmentNoteNo", ldr_document, "CONSIGNMENT_NOTE_NO", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "ConsignmentPackages", ldr_document, "CONSIGNMENT_PACKAGES", "", False, False, "", False, "", "", "", False)

        ' Remove CS 11 Project Tags
        as_data = Replace(as_data, is_TagPrefix & "Project1" & is_TagSuffix, "")
        ' Replace with default arguments removes every occurrence of each tag, so repeated project
        ' tags all disappear.
        as_data = Replace(as_data, is_TagPrefix & "PCode1" & is_TagSuffix, "")
        as_data = Replace(as_data, is_TagPrefix & "Project2" & is_TagSuffix, "")
        as_data = Replace(as_data, is_TagPrefix & "PCode2" & is_TagSuffix, "")
        as_data = Replace(as_data, is_TagPrefix & "Project3" & is_TagSuffix, "")
        as_data = Replace(as_data, is_TagPrefix & "PCode3" & is_TagSuffix, "")

        ' For each of the four location columns, a non-null code is turned into its description
        ' through GetLocationDescription. A null gives an empty string. ls_location is reassigned
        ' before every use, so no earlier value leaks into the next tag.
        If Not mst_print.Document_Type = "QT" Then
            ' Address descriptions have changed.  Quick solution to display correct information.
            ' First determine the location code
            If Not ldr_document.IsNull("stock_location") Then
                ls_location = clsTaltavelLookups.GetLocationDescription(dl, ldr_document.Item("stock_location"))
            Else
                ls_location = ""
            End If

            ReplaceUDOtag(dl, as_data, "StockLocation", ldr_document, "stock_location", "", False, False, "", False, ls_location, "", "", False)

            If Not ldr_document.IsNull("stock_sublocation") Then
                ls_location = clsTaltavelLookups.GetLocationDescription(dl, ldr_document.Item("stock_sublocation"))
            Else
                ls_location = ""
            End If
            ReplaceUDOtag(dl, as_data, "StockSubLocation", ldr_document, "stock_sublocation", "", False, False, "", False, ls_location, "", "", False)

            If Not ldr_document.IsNull("transf_from_loc") Then
                ls_location = clsTaltavelLookups.GetLocationDescription(dl, ldr_document.Item("transf_from_loc"))
            Else
                ls_location = ""
            End If
            ReplaceUDOtag(dl, as_data, "TransfFromLocation", ldr_document, "transf_from_loc", "", False, False, "", False, ls_location, "", "", False)

            If Not ldr_document.IsNull("transf_from_subloc") Then
                ls_location = clsTaltavelLookups.GetLocationDescription(dl, ldr_document.Item("transf_from_subloc"))
            Else
                ls_location = ""
            End If
            ReplaceUDOtag(dl, as_data, "TransfFromSubLocation", ldr_document, "transf_from_subloc", "", False, False, "", False, ls_location, "", "", False)
        End If

        ' First do database lookups

        ' country information
        Dim lds_Countries As DataSet
        Dim ls_sql_Countries As String

        ls_err = ""
        'Country of origin
        ls_sql_Countries = "SELECT COUNTRY_ID, SHORT_CODE FROM DSDBA.COUNTRIES"
        ' The whole countries table is fetched once and reused for both the country-of-origin
        ' search and the EU-country search below.
        lds_Countries = ssGetDataset(dl, ls_err, ls_sql_Countries, "", "", 0)
        ls_location = ""

        If Not mst_print.Document_Type = "QT" Then
            If Not ldr_document.IsNull("packed_with_doc") Then
                ls_location = ldr_document.Item("packed_with_doc")
            End If
        End If
        ' The start of 1 and count of -1 replace every occurrence. The value goes through
        ' iu_format.ReplaceControls first, as do all directly replaced tags here. For QT documents
        ' the tag receives ls_location as just reset to empty.
        as_data = Replace(as_data, is_TagPrefix & "PackedWithDoc" & is_TagSuffix, iu_format.ReplaceControls(ls_location), 1, -1)

        ls_location = ""
        ' Unlike PackedWithDoc, the transaction type is read for every document type, including
        ' QT.
        If Not ldr_document.IsNull("transaction_type") Then
            ls_location = ldr_document.Item("transaction_type")
        End If
        as_data = Replace(as_data, is_TagPrefix & "TransactionType" & is_TagSuffix, iu_format.ReplaceControls(ls_location), 1, -1)


        ls_location = ""
        ' A linear search matches the stored country id against COUNTRY_ID (column 0) and takes
        ' SHORT_CODE (column 1) from the first match. For example, country_of_origin 5 yields the
        ' short code of the row whose id is 5. A null id, or an id with no row, leaves the tag
        ' empty.
        If Not ldr_document.IsNull("country_of_origin") Then
            Dim country As Integer = ldr_document.Item("country_of_origin")
            For i As Short = 0 To lds_Countries.Tables(0).Rows.Count - 1
                If lds_Countries.Tables(0).Rows(i)(0) = country Then
                    ls_location = lds_Countries.Tables(0).Rows(i)(1)
                    Exit For
                End If
            Next
        End If
        as_data = Replace(as_data, is_TagPrefix & "CountryOfOrigin" & is_TagSuffix, iu_format.ReplaceControls(ls_location), 1, -1)

        ls_location = ""
        If Not ldr_document.IsNull("country_of_origin_name") Then
            ls_location = ldr_document.Item("country_of_origin_name")
        End If
        as_data = Replace(as_data, is_TagPrefix & "CountryOfOriginName" & is_TagSuffix, iu_format.ReplaceControls(ls_location), 1, -1)

        ls_location = ""
        ' The EU country uses the same search over the same fetched table, keyed on eu_country
        ' instead.
        If Not ldr_document.IsNull("eu_country") Then
            Dim country As Integer = ldr_document.Item("eu_country")
            For i As Short = 0 To lds_Countries.Tables(0).Rows.Count - 1
                If lds_Countries.Tables(0).Rows(i)(0) = country Then
                    ls_location = lds_Countries.Tables(0).Rows(i)(1)
                    Exit For
                End If
            Next
        End If
        as_data = Replace(as_data, is_TagPrefix & "EUCountry" & is_TagSuffix, iu_format.ReplaceControls(ls_location), 1, -1)

        ls_location = ""
        If Not ldr_document.IsNull("eu_country_name") Then
            ls_location = ldr_document.Item("eu_country_name")
        End If
        as_data = Replace(as_data, is_TagPrefix & "EUCountryName" & is_TagSuffix, iu_format.ReplaceControls(ls_location), 1, -1)

        ' The home address is built only when text output is on. Address1 always comes first; each
        ' later part (Address2, Address3, PostTown, Postcode, Country) is added after a line feed
        ' only when it is not empty. For example, Address1 "Unit 4", an empty Address2 and
        ' PostTown "Leeds" give "Unit 4" & Chr(10) & "Leeds".
        If mst_print.blnUseText Then
            ' replace home address of the development database
            Dim ls_HomeAddress = ""
            Dim ll_AddressId As Integer
            ll_AddressId = clsTaltavelLookups.GetDefaultHomeAddressID(dl, "I")  'PCS-10882, Default to inter_address_id
            Dim addr As New FenbeNix.Common.clsAddress
            addr.DatabaseLogon = dl
            addr.AddressId = ll_AddressId
            addr.PopulateFromTaltavelAddress(False)
            ls_HomeAddress = addr.Address1
            If addr.Address2 <> "" Then
                ls_HomeAddress = ls_HomeAddress + "" & Chr(10) & "" + addr.Address2
            End If
            If addr.Address3 <> "" Then
                ls_HomeAddress = ls_HomeAddress + "" & Chr(10) & "" + addr.Address3
            End If
            If addr.PostTown <> "" Then
                ls_HomeAddress = ls_HomeAddress + "" & Chr(10) & "" + addr.PostTown
            End If
            If addr.Postcode <> "" Then
                ls_HomeAddress = ls_HomeAddress + "" & Chr(10) & "" + addr.Postcode
            End If
            If addr.Country <> "" Then
                ls_HomeAddress = ls_HomeAddress + "" & Chr(10) & "" + addr.Country
            End If
            addr = Nothing

            ' The assembled address is wrapped in double-quote characters before it is passed as
            ' the supplied value, with DummyQueryEndField in the column position.
            ReplaceUDOtag(dl, as_data, "QBHomeAddress", ldr_document, "DummyQueryEndField", "", False, False, "", False, """" & ls_HomeAddress & """", "", "", False)
        End If

        ' The sales person, validity days and revision number tags are filled only when the
        ' workflow setting UseQuoting is "Y". Otherwise they are left in the text.
        If cPXWF.UseQuoting = "Y" Then
            ReplaceUDOtag(dl, as_data, "SalesPerson", ldr_document, "SALES_PERSON", "", False, False, "", False, "", "", "", False)
            ReplaceUDOtag(dl, as_data, "ValidityDays", ldr_document, "VALIDITY_DAYS", "", False, False, "", False, "", "", "", False)
            ReplaceUDOtag(dl, as_data, "RevisionNo", ldr_document, "REVISION_NO", "", False, False, "", False, "", "", "", False)
        End If

        ' The version text comes from dl.AppVersion(4) and is supplied directly rather than read
        ' from the row.
        ReplaceUDOtag(dl, as_data, "SoftwareVersion", ldr_document, "DummyQueryEndField", "", False, False, "", False, dl.AppVersion(4), "", "", False)

        ' Two status codes are translated for the BASDA tag: AO becomes PUO and ZZ becomes CAN.
        ' Any other code passes through unchanged, so a status of "XY" would print as "XY".
        Dim baseStatus As String = ldr_document.Item("DOCUMENT_STATUS")
        Select Case baseStatus
            Case "AO"
                baseStatus = "PUO"
            Case "ZZ"
                baseStatus = "CAN"
            Case Else
                'do nothing
        End Select

        ReplaceUDOtag(dl, as_data, "BASDAOrderStatus", ldr_document, "DummyQueryEndField", "", False, False, "", False, baseStatus, "", "", False)

        Return 1
    End Function
    ''' <summary>
    ''' The matrix header also reads row 0 of ids_Document. Its dates use the fixed format "dd MMM
    ''' yyyy" rather than a caller-supplied mask. Account, number and date are always filled;
    ''' further tags depend on document_type, and types other than DS, SI and SC get nothing more.
    ''' Always returns 1.
    ''' </summary>
    Public Function uf_Matrixheader(ByVal dl As FenbeNix.Common.clsDatabaseLogon, ByVal ads_document As DataSet, ByRef as_data As String) As Integer
        Dim lds_matrix As DataSet

        Dim ls_err As String = ""
        Dim ls_sql As String
        Dim ll_addressid As Integer
        Dim ls_dateformat As String = "dd MMM yyyy"
        Dim ldr_document As DataRow

        'PWMOD-677 - Replace the document reference
        ldr_document = ids_Document.Tables(0).Rows(0)

        ReplaceUDOtag(dl, as_data, "Account", ldr_document, "account", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "DocNumber", ldr_document, "document_no", "", False, False, "", False, "", "", "", False)
        ReplaceUDOtag(dl, as_data, "DocDate", ldr_document, "document_date", ls_dateformat, False, False, "", False, "", "", "", False)

        ' DS takes Reference1 to Reference3 from the document's own reference columns. SI and SC
        ' take them from the ITEM_PARENT reference columns and also build the discount terms text.
        Select Case CStr(ldr_document.Item("document_type"))
            Case "DS"
                ReplaceUDOtag(dl, as_data, "Transport", ldr_document, "Transport_Message", "", False, False, "", False, "", "", "", False)
                ReplaceUDOtag(dl, as_data, "Reference1", ldr_document, "DOCUMENTS_REFERENCE_1", "", False, False, "", False, "", "", "", False)
                ReplaceUDOtag(dl, as_data, "Reference2", ldr_document, "DOCUMENTS_REFERENCE_2", "", False, False, "", False, "", "", "", False)
                ReplaceUDOtag(dl, as_data, "Reference3", ldr_document, "DOCUMENTS_REFERENCE_3", "", False, False, "", False, "", "", "", False)
                ReplaceUDOtag(dl, as_data, "DespatchNo", ldr_document, "ITEM_PARENT_DOCUMENT_NO", "", False, False, "", False, "", "", "", False)
                ReplaceUDOtag(dl, as_data, "DespDate", ldr_document, "ITEM_PARENT_DELIVERY_DATE", ls_dateformat, False, False, "", False, "", "", "", False)

            Case "SI", "SC"
                ReplaceUDOtag(dl, as_data, "Reference1", ldr_document, "ITEM_PARENT_REFERENCE_1", "", False, False, "", False, "", "", "", False)
                ReplaceUDOtag(dl, as_data, "Reference2", ldr_document, "ITEM_PARENT_REFERENCE_2", "", False, False, "", False, "", "", "", False)
                ReplaceUDOtag(dl, as_data, "Reference3", ldr_document, "ITEM_PARENT_REFERENCE_3", "", False, False, "", False, "", "", "", False)
                ReplaceUDOtag(dl, as_data, "DespatchNo", ldr_document, "ITEM_PARENT_DOCUMENT_NO", "", False, False, "", False, "", "", "", False)
                ReplaceUDOtag(dl, as_data, "DespDate", ldr_document, "ITEM_PARENT_DELIVERY_DATE", ls_dateformat, False, False, "", False, "", "", "", False)

                Dim lds_Terms As DataTable
                Dim ls_SqlSelect = ""
                Dim ls_discount_terms As String = "Terms "


                ls_SqlSelect = "SELECT N.ACCOUNT," & vbCrLf
                ls_SqlSelect = ls_SqlSelect & " N.LEDGER," & vbCrLf
                ' The unnamed fourth column repeats the ORDER BY key. The key weights the terms
                ' code (O=1, N=2, M=3, otherwise 4) plus months×10, days×100 and rate×10000. For
                ' example, code N, 0 months, 30 days and rate 2.5 give 2 + 0 + 3000 + 25000 =
                ' 28002, so rows sort mainly by rate and then by days.
                ls_SqlSelect = ls_SqlSelect & " (CASE TERMS WHEN 'O' THEN 1 WHEN 'N' THEN 2 WHEN 'M' THEN 3 ELSE 4 END) + TERMMONTHS * 10 + TERMDAYS * 100 + TERMRATE * 10000," & vbCrLf
                ls_SqlSelect = ls_SqlSelect & " CAST(N.TERMS AS VARCHAR(2)) AS TERMS_CODE," & vbCrLf
                ls_SqlSelect = ls_SqlSelect & " N.TERMMONTHS," & vbCrLf
                ls_SqlSelect = ls_SqlSelect & " N.TERMDAYS," & vbCrLf
                ls_SqlSelect = ls_SqlSelect & " N.TERMRATE" & vbCrLf
                ls_SqlSelect = ls_SqlSelect & " FROM SQSDBA.D_NAMETERMS N" & vbCrLf
                ' Single quotes in the ledger and account values are doubled so each value stays
                ' inside its SQL string literal.
                ls_SqlSelect = ls_SqlSelect & " WHERE N.LEDGER = '" & Replace(ldr_document.Item("LEDGER").ToString(), "'", "''") & "'" & vbCrLf
                ls_SqlSelect = ls_SqlSelect & " AND N.ACCOUNT = '" & Replace(ldr_document.Item("ACCOUNT").ToString(), "'", "''") & "'" & vbCrLf
                ls_SqlSelect = ls_SqlSelect & " ORDER BY (CASE TERMS WHEN 'O' THEN 1 WHEN 'N' THEN 2 WHEN 'M' THEN 3 ELSE 4 END) + TERMMONTHS * 10 + TERMDAYS * 100 + TERMRATE * 10000"

                lds_Terms = ssGetDataTable(dl, ls_err, ls_SqlSelect, False)

                ' Each terms row adds its rate and days, joined by " or " between rows, after the
                ' fixed "Terms " prefix. TERMRATE is divided by 100 because the "0.00%" format
                ' multiplies by 100 again: rows of (rate 1, 30 days) and (rate 2.5, 10 days) give
                ' "Terms 1.00% 30 or 2.50% 10 days from invoice date. Nett thereafter". A table
                ' with no rows leaves only the prefix and suffix. A table of Nothing gives an
                ' empty string.
                If Not lds_Terms Is Nothing Then
                    For index = 0 To lds_Terms.Rows.Count - 1
                        ls_discount_terms += Format$(lds_Terms.Rows(index)("TERMRATE") / 100, "0.00%") & " " & lds_Terms.Rows(index)("TERMDAYS")
                        If index < (lds_Terms.Rows.Count - 1) Then ls_discount_terms += " or "
                    Next
                    ls_discount_terms += " days from invoice date. Nett thereafter"
                Else
                    ls_discount_terms = ""
                End If


                ' The built text is supplied directly with DummyQueryEndField in the column
                ' position, as for the other computed tags.
                ReplaceUDOtag(dl, as_data, "DiscTerms", ldr_document, "DummyQueryEndField", "", False, False, "", False, ls_discount_terms, "", "", False)

            Case Else

                Exit Select
        End Select

        Return 1
    End Function

End Class
