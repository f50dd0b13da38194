' Fills the placeholder tags of a document template with values from the first row of the first
' table in mdsDocument. It works either on an Excel workbook through mxl or on template text held
' in mstrData, as chosen by mblnUseExcel, and each tag is its name wrapped in strTagPrefix and
' strTagSuffix. ReplaceInvoiceAddress replaces the address tags one line at a time and then a
' combined address tag. ReplaceHeader replaces account, document, date, country and status tags,
' mostly through ReplaceUDOtag and partly inline. Both report that the output needs saving; the
' address routine does nothing for price lists, while the header routine uses its own short tag
' set for them.
Imports FenbeNix.Common
Imports System.IO
Imports System.Reflection
Imports Microsoft.Office.Interop

Partial Public Class clsNewUDO
    '---------------------------------------------------------------
    ' CLASS LEVEL VARIABLES
    '---------------------------------------------------------------

    Private Function ReplaceInvoiceAddress() As Boolean

        'go thru invoice address & replace if appropriate tags exist
        Dim blnRequiresSaving As Boolean = False

        ' Slots 1 to 8 hold name, three address lines, post town, county, country and post code in
        ' that order. Slot 0 is cleared but never read, and both the tag replacements and the join
        ' loop below rely on this numbering.
        Dim strAddressLine(8) As String
        Dim drRow As DataRow
        Dim strEntireAddress As String
        Dim intLoop As Short

        'for prices lists on exchange
        If mblnIsPriceList Then Exit Function

        ' Only the first row of the first table is used, so the table must hold at least one row.
        ' Price lists leave through the exit above before this point, so they return the default
        ' False and the template is untouched.
        drRow = mdsDocument.Tables(0).Rows(0)

        'set addresses to spaces so if no data returned will not have any tags in file
        For intLoop = 0 To 8
            ' Blank rather than Nothing, so a null column still replaces its tag with nothing and
            ' the length test in the join loop works on every slot.
            strAddressLine(intLoop) = ""
        Next intLoop

        'read appropriate fields from database - set address lines 1 - 5 just in case a 5 line address specified. Also get post town & country
        If mblnIsRequirement Then
            ' Requirements take their address from the plain address columns; every other document
            ' uses the inv_ invoice columns in the Else branch. Null columns keep the blank set
            ' above, and non-null ones pass through cFormat.ReplaceControls before use.
            If Not drRow.IsNull("address_name") Then
                strAddressLine(1) = cFormat.ReplaceControls(drRow("address_name"))
            End If
            If Not drRow.IsNull("address1") Then
                strAddressLine(2) = cFormat.ReplaceControls(drRow("address1"))
            End If
            If Not drRow.IsNull("address2") Then
                strAddressLine(3) = cFormat.ReplaceControls(drRow("address2"))
            End If
            If Not drRow.IsNull("address3") Then
                strAddressLine(4) = cFormat.ReplaceControls(drRow("address3"))
            End If
            If Not drRow.IsNull("post_town") Then
                strAddressLine(5) = cFormat.ReplaceControls(drRow("post_town"))
            End If
            If Not drRow.IsNull("county") Then
                strAddressLine(6) = cFormat.ReplaceControls(drRow("county"))
            End If
            If Not drRow.IsNull("country") Then
                strAddressLine(7) = cFormat.ReplaceControls(drRow("country"))
            End If
            If Not drRow.IsNull("post_code") Then
                strAddressLine(8) = cFormat.ReplaceControls(drRow("post_code"))
            End If
        Else
            'replace address tags with variables - set address lines 1 - 5 just in case a 5 line address specified. Also get post town & country
            If Not drRow.IsNull("inv_address_name") Then
                ' Same slot order as the requirement branch, so both branches feed the same tag
                ' list that follows.
                strAddressLine(1) = cFormat.ReplaceControls(drRow("inv_address_name"))
            End If
            If Not drRow.IsNull("inv_address1") Then
                strAddressLine(2) = cFormat.ReplaceControls(drRow("inv_address1"))
            End If
            If Not drRow.IsNull("inv_address2") Then
                strAddressLine(3) = cFormat.ReplaceControls(drRow("inv_address2"))
            End If
            If Not drRow.IsNull("inv_address3") Then
                strAddressLine(4) = cFormat.ReplaceControls(drRow("inv_address3"))
            End If
            If Not drRow.IsNull("inv_post_town") Then
                strAddressLine(5) = cFormat.ReplaceControls(drRow("inv_post_town"))
            End If
            If Not drRow.IsNull("inv_county") Then
                strAddressLine(6) = cFormat.ReplaceControls(drRow("inv_county"))
            End If
            If Not drRow.IsNull("inv_country") Then
                strAddressLine(7) = cFormat.ReplaceControls(drRow("inv_country"))
            End If
            If Not drRow.IsNull("inv_post_code") Then
                strAddressLine(8) = cFormat.ReplaceControls(drRow("inv_post_code"))
            End If
        End If

        'replace address tags with variables
        If mblnUseExcel Then
            ' Each Cells.Replace call passes MatchCase True, so a tag must match the template's
            ' capitalisation exactly, and False for both format flags. An empty slot replaces its
            ' tag with an empty string, clearing it from the sheet.
            With mxl
                .Cells.Replace(strTagPrefix & "i_AddressName" & strTagSuffix, strAddressLine(1), Missing.Value, Missing.Value, True, Missing.Value, False, False)
                .Cells.Replace(strTagPrefix & "i_Address1" & strTagSuffix, strAddressLine(2), Missing.Value, Missing.Value, True, Missing.Value, False, False)
                .Cells.Replace(strTagPrefix & "i_Address2" & strTagSuffix, strAddressLine(3), Missing.Value, Missing.Value, True, Missing.Value, False, False)
                .Cells.Replace(strTagPrefix & "i_Address3" & strTagSuffix, strAddressLine(4), Missing.Value, Missing.Value, True, Missing.Value, False, False)
                .Cells.Replace(strTagPrefix & "i_PostTown" & strTagSuffix, strAddressLine(5), Missing.Value, Missing.Value, True, Missing.Value, False, False)
                .Cells.Replace(strTagPrefix & "i_County" & strTagSuffix, strAddressLine(6), Missing.Value, Missing.Value, True, Missing.Value, False, False)
                .Cells.Replace(strTagPrefix & "i_Country" & strTagSuffix, strAddressLine(7), Missing.Value, Missing.Value, True, Missing.Value, False, False)
                .Cells.Replace(strTagPrefix & "i_PostCode" & strTagSuffix, strAddressLine(8), Missing.Value, Missing.Value, True, Missing.Value, False, False)
                If mstrDocumentType <> "QT" Then 'tag for addresses not required in quotes
                    ' The address tag reads inv_tag_value even for requirements, and when that
                    ' column is null the tag is left in the workbook as it was. This path uses the
                    ' raw column value, while the text path below passes it through
                    ' cFormat.ReplaceControls.
                    If Not drRow.IsNull("inv_tag_value") Then .Cells.Replace(strTagPrefix & "i_AddressTag" & strTagSuffix, drRow("inv_tag_value"), Missing.Value, Missing.Value, True, Missing.Value, False, False)
                End If
            End With
        Else
            ' Replace swaps every occurrence of the tag in mstrData and returns a new string, so
            ' the result has to be assigned back on each line.
            mstrData = Replace(mstrData, strTagPrefix & "i_AddressName" & strTagSuffix, strAddressLine(1))
            mstrData = Replace(mstrData, strTagPrefix & "i_Address1" & strTagSuffix, strAddressLine(2))
            mstrData = Replace(mstrData, strTagPrefix & "i_Address2" & strTagSuffix, strAddressLine(3))
            mstrData = Replace(mstrData, strTagPrefix & "i_Address3" & strTagSuffix, strAddressLine(4))
            mstrData = Replace(mstrData, strTagPrefix & "i_PostTown" & strTagSuffix, strAddressLine(5))
            mstrData = Replace(mstrData, strTagPrefix & "i_County" & strTagSuffix, strAddressLine(6))
            mstrData = Replace(mstrData, strTagPrefix & "i_Country" & strTagSuffix, strAddressLine(7))
            mstrData = Replace(mstrData, strTagPrefix & "i_PostCode" & strTagSuffix, strAddressLine(8))
            If mstrDocumentType <> "QT" Then  'tag for addresses not required in quotes
                If Not drRow.IsNull("inv_tag_value") Then mstrData = Replace(mstrData, strTagPrefix & "i_AddressTag" & strTagSuffix, cFormat.ReplaceControls(drRow("inv_tag_value")))
            End If
        End If

        'get whole address as text
        strEntireAddress = ""
        ' Builds the combined address from non-empty slots only, so gaps collapse and the first
        ' non-empty slot starts the string with no separator. Example: slot 1 = Name, slot 2 = 1
        ' High St, slots 3 and 4 blank, slot 5 = Town gives Name, line feed, 1 High St, line feed,
        ' Town in Excel, or the same parts joined by strNewLine in text mode.
        For intLoop = 1 To 8
            If Len(strAddressLine(intLoop)) > 0 Then
                If strEntireAddress = "" Then
                    strEntireAddress = strAddressLine(intLoop)
                Else
                    ' Chr(10) is the line break Excel uses inside a single cell, while text output
                    ' uses the class's strNewLine.
                    If mblnUseExcel Then 'new line for each address line
                        strEntireAddress = strEntireAddress & Chr(10) & strAddressLine(intLoop)
                    Else
                        ' Both branches append the same separator, so a trailing comma on the
                        ' previous line does not change the result.
                        If Right(strEntireAddress, 1) = "," Then
                            strEntireAddress = strEntireAddress & Me.strNewLine & strAddressLine(intLoop)
                        Else
                            'tag fields without matching tags do not create new line, so need <cr> added here for non-excel format
                            strEntireAddress = strEntireAddress & Me.strNewLine & strAddressLine(intLoop)
                        End If
                    End If
                End If
            End If
        Next intLoop


        ' The combined tag is replaced after the separate line tags. Only the Excel path puts the
        ' prompt text in for a requirement with no address at all; the text path writes an empty
        ' combined address.
        If mblnUseExcel Then

            'requirements without an address prompt the user to enter one
            If mblnIsRequirement Then
                If strEntireAddress = "" Then strEntireAddress = "Please enter address in boxes below..."
            End If

            'enter whole address in tag
            mxl.Cells.Replace(strTagPrefix & "i_EntireAddress" & strTagSuffix, strEntireAddress, Missing.Value, Missing.Value, True, Missing.Value, False, False)
        Else

            'replace entire address in tag
            mstrData = Replace(mstrData, strTagPrefix & "i_EntireAddress" & strTagSuffix, strEntireAddress)
        End If

        ' Set unconditionally, so any call that gets this far tells the caller to save, whether or
        ' not a tag was found.
        blnRequiresSaving = True

        ReplaceInvoiceAddress = blnRequiresSaving


    End Function

    ''' <summary>
    ''' Fills header-level tags from the same first row. Price lists get only account, account title
    ''' and effective-from, and every other document gets the full account, document, reference,
    ''' date, consignment, country and status set. Most tags go through ReplaceUDOtag with mstrData
    ''' whatever mblnUseExcel is. Packed-with, transaction type and the four country tags are
    ''' replaced inline on whichever of mxl or mstrData is active.
    ''' </summary>
    Private Function ReplaceHeader() As Boolean


        Dim blnRequiresSaving As Boolean = False

        'replace tags at header level
        Dim drRow As DataRow
        Dim strCountryOfOriginName As String
        Dim strDocNo As String
        Dim strOrderNo As String
        Dim strDeliveryLocationCode As String
        Dim strPackedWithDoc As String
        Dim strTransactionType As String
        Dim strCountryOfOrigin As String
        Dim strEUCountry As String
        Dim strEUCountryName As String
        Dim strOrderStatus As String

        'for prices lists on exchange
        drRow = mdsDocument.Tables(0).Rows(0)
        ' The row is read before this test, so a price list also needs at least one row in table
        ' 0.
        If mblnIsPriceList Then
            'replace header tags
            ReplaceUDOtag(mstrData, "AI_Acccount", drRow, "ACCOUNT", "", False, False, "", False, "", "", "")
            ' Tag names are passed exactly as written here, so a price-list template must use
            ' these same names.
            ReplaceUDOtag(mstrData, "AI_AcccountTitle", drRow, "ACCOUNT_TITLE", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "AI_EffectiveFrom", drRow, "EFFECTIVE_FROM", mstrDateMask, False, False, "", False, "", "", "")
        Else
            'replace tags with variables
            ReplaceUDOtag(mstrData, "TaltavelCSVersion", drRow, "TaltavelCSVersion", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "Ledger", drRow, "ledger", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "Nominal", drRow, "nominal", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "AccountNumber", drRow, "account", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "AccountTitle", drRow, "account_title", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "AccountURL", drRow, "account_url", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "AccountComments", drRow, "account_comments", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "AccountReference1", drRow, "account_reference_1", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "AccountReference2", drRow, "account_reference_2", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "AccountReference3", drRow, "account_reference_3", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "AccountReference4", drRow, "account_reference_4", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "AccountReference5", drRow, "account_reference_5", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "AccountReference6", drRow, "account_reference_6", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "AccountReference7", drRow, "account_reference_7", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "AccountReference8", drRow, "account_reference_8", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "PaymentTerms", drRow, "PAYMENT_TERM", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "Contact", drRow, "contact", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "FaxNumber", drRow, "faxno", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "TelephoneNumber", drRow, "telephone", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "Company", drRow, "company", "", False, False, "", False, "", "", "")
            ' Assigned straight from the row, so document_no must be non-null here; the tag itself
            ' is filled by the next call.
            strDocNo = drRow("document_no")
            ReplaceUDOtag(mstrData, "DocumentNumber", drRow, "document_no", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "Replaces", drRow, "replaces_doc_no", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "ParentDocument", drRow, "parent_document_no", "", False, False, "", False, "", "", "")
            If mstrDocumentType <> "QT" Then   'parent not for quotes
                If Not drRow.IsNull("parent_document_no") Then strOrderNo = drRow("parent_document_no")
            End If
            strDeliveryLocationCode = "Development"

            'get title & company from document
            If mblnUseExcel Then
                ' Title and company are copied into mstrPropsTitle and mstrPropsCompany only in
                ' Excel mode, with null columns turned into empty strings. In text mode these
                ' fields keep whatever value they already had.
                If drRow.IsNull("document_title") Then
                    mstrPropsTitle = ""
                Else
                    mstrPropsTitle = drRow("document_title")
                End If
                If drRow.IsNull("division_name") Then
                    mstrPropsCompany = ""
                Else
                    mstrPropsCompany = drRow("division_name")
                End If
            End If


            ReplaceUDOtag(mstrData, "DocumentTitle", drRow, "document_title", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "Department", drRow, "department", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "DepartmentName", drRow, "department_name", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "Division", drRow, "division", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "DivisionName", drRow, "division_name", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "DocumentReference", drRow, "reference", "", False, False, "", False, "", "", "")
            ' DocumentReference and Reference both read the reference column, so a template may
            ' use either tag name.
            ReplaceUDOtag(mstrData, "Reference", drRow, "reference", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "DocumentReference1", drRow, "documents_reference_1", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "DocumentReference2", drRow, "documents_reference_2", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "DocumentReference3", drRow, "documents_reference_3", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "DocumentReference4", drRow, "documents_reference_4", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "DocumentReference5", drRow, "documents_reference_5", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "DocumentReference6", drRow, "documents_reference_6", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "DeliveryReference", drRow, "delivery_reference", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "CollectionReference", drRow, "collection_reference", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "ParentOrderNo", drRow, "parent_order_no", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "ContactDetails", drRow, "contact_details", "", False, False, "", False, "", "", "")
            ' Every date tag passes mstrDateMask as the fifth argument, so all dates share one
            ' mask. The start-date calls below set the sixth argument True and the end-date calls
            ' set the seventh.
            ReplaceUDOtag(mstrData, "DocumentDate", drRow, "document_date", mstrDateMask, False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "DeliveryDate", drRow, "documents_delivery_date", mstrDateMask, False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "DueDate", drRow, "due_date", mstrDateMask, False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "PostedDate", drRow, "posted_date", mstrDateMask, False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "CreatedDate", drRow, "created_date", mstrDateMask, False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "AuthorisedDate", drRow, "authorised_date", mstrDateMask, False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "DocRefStartDate", drRow, "start_date", mstrDateMask, True, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "DocRefEndDate", drRow, "end_date", mstrDateMask, False, True, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "StartDate", drRow, "contract_start", mstrDateMask, True, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "EndDate", drRow, "contract_end", mstrDateMask, False, True, "", False, "", "", "")
            ' The two status tags are the only calls here that pass D as the eighth argument.
            ReplaceUDOtag(mstrData, "DocumentStatus", drRow, "document_status", "", False, False, "D", False, "", "", "")
            ReplaceUDOtag(mstrData, "DocumentInvoiceStatus", drRow, "invoice_status", "", False, False, "D", False, "", "", "")
            ReplaceUDOtag(mstrData, "ZeroValueReason", drRow, "ZERO_VALUE_REASON", "", False, False, "", False, "", "", "")

            'load ECS Tender fields
            ReplaceUDOtag(mstrData, "ConfirmationDate", drRow, "CONFIRMATION_DATE", mstrDateMask, False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "ConsignorName", drRow, "CONSIGNOR_NAME", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "ConsignmentNoteNo", drRow, "CONSIGNMENT_NOTE_NO", "", False, False, "", False, "", "", "")
            ReplaceUDOtag(mstrData, "ConsignmentPackages", drRow, "CONSIGNMENT_PACKAGES", "", False, False, "", False, "", "", "")

            'load Packed with DOC
            Dim ds_Country As DataSet
            Dim countryID As Integer
            Dim strCountryCode As String = ""
            Dim strCountryFields As String
            ' The country list is fetched once and shared by the country-of-origin and EU-country
            ' lookups below. It is fetched even when neither column is set.
            strCountryFields = "SELECT COUNTRY_ID, SHORT_CODE FROM DSDBA.COUNTRIES"
            ds_Country = ssDatabaseServices.ssGetDataset(mdl, strCountryCode, strCountryFields, "", "", 0)

            strPackedWithDoc = ""
            If mstrDocumentType <> "QT" Then   'packed with not for quotes
                ' Quotes always keep the empty default, so the PackedWithDoc tag is still cleared
                ' from a quote template rather than left in place.
                If Not drRow.IsNull("packed_with_doc") Then strPackedWithDoc = drRow("packed_with_doc")
            End If
            'replace tags with variables
            If mblnUseExcel Then
                ' The inline fields all follow this pattern: start from an empty string, take the
                ' column when it is not null, then replace on the active output. This way the tag
                ' is removed even when there is no data.
                mxl.Cells.Replace(strTagPrefix & "PackedWithDoc" & strTagSuffix, cFormat.ReplaceControls(strPackedWithDoc), Missing.Value, Missing.Value, True, Missing.Value, False, False)
            Else
                mstrData = Replace(mstrData, strTagPrefix & "PackedWithDoc" & strTagSuffix, cFormat.ReplaceControls(strPackedWithDoc))
            End If

            'load Transaction Type
            strTransactionType = ""
            If Not drRow.IsNull("transaction_type") Then strTransactionType = drRow("transaction_type")
            'replace tags with variables
            If mblnUseExcel Then
                mxl.Cells.Replace(strTagPrefix & "TransactionType" & strTagSuffix, cFormat.ReplaceControls(strTransactionType), Missing.Value, Missing.Value, True, Missing.Value, False, False)
            Else
                mstrData = Replace(mstrData, strTagPrefix & "TransactionType" & strTagSuffix, cFormat.ReplaceControls(strTransactionType))
            End If

            'load CountryOfOrigin
            strCountryOfOrigin = ""
            If Not drRow.IsNull("country_of_origin") Then
                ' Maps the stored numeric id to a short code by scanning the lookup rows in order,
                ' comparing column 0 (COUNTRY_ID) and taking column 1 (SHORT_CODE) from the first
                ' match. Example: id 7 matching the third row yields that row's SHORT_CODE, and an
                ' id with no matching row leaves the tag empty.
                countryID = drRow("country_of_origin")
                For redLoop As Int16 = 0 To (ds_Country.Tables(0).Rows.Count - 1)
                    If ds_Country.Tables(0).Rows(redLoop)(0) = countryID Then
                        strCountryOfOrigin = ds_Country.Tables(0).Rows(redLoop)(1)
                        Exit For
                    End If
                Next
            End If
            'replace tags with variables
            If mblnUseExcel Then
                mxl.Cells.Replace(strTagPrefix & "CountryOfOrigin" & strTagSuffix, cFormat.ReplaceControls(strCountryOfOrigin), Missing.Value, Missing.Value, True, Missing.Value, False, False)
            Else
                mstrData = Replace(mstrData, strTagPrefix & "CountryOfOrigin" & strTagSuffix, cFormat.ReplaceControls(strCountryOfOrigin))
            End If

            'load CountryOfOriginName
            strCountryOfOriginName = ""
            ' The name comes straight from the document row, not from the country lookup.
            If Not drRow.IsNull("country_of_origin_name") Then strCountryOfOriginName = drRow("country_of_origin_name")
            'replace tags with variables
            If mblnUseExcel Then
                mxl.Cells.Replace(strTagPrefix & "CountryOfOriginName" & strTagSuffix, cFormat.ReplaceControls(strCountryOfOriginName), Missing.Value, Missing.Value, True, Missing.Value, False, False)
            Else
                mstrData = Replace(mstrData, strTagPrefix & "CountryOfOriginName" & strTagSuffix, cFormat.ReplaceControls(strCountryOfOriginName))
            End If

            'load EUCountry
            strEUCountry = ""
            If Not drRow.IsNull("eu_country") Then
                ' Same first-match scan as for country of origin, reusing ds_Country and
                ' countryID.
                countryID = drRow("eu_country")
                For redLoop As Int16 = 0 To (ds_Country.Tables(0).Rows.Count - 1)
                    If ds_Country.Tables(0).Rows(redLoop)(0) = countryID Then
                        strEUCountry = ds_Country.Tables(0).Rows(redLoop)(1)
                        Exit For
                    End If
                Next
            End If
            'replace tags with variables
            If mblnUseExcel Then
                mxl.Cells.Replace(strTagPrefix & "EUCountry" & strTagSuffix, cFormat.ReplaceControls(strEUCountry), Missing.Value, Missing.Value, True, Missing.Value, False, False)
            Else
                mstrData = Replace(mstrData, strTagPrefix & "EUCountry" & strTagSuffix, cFormat.ReplaceControls(strEUCountry))
            End If

            'load EUCountryName
            strEUCountryName = ""
            If Not drRow.IsNull("eu_country_name") Then strEUCountryName = drRow("eu_country_name")
            'replace tags with variables
            If mblnUseExcel Then
                mxl.Cells.Replace(strTagPrefix & "EUCountryName" & strTagSuffix, cFormat.ReplaceControls(strEUCountryName), Missing.Value, Missing.Value, True, Missing.Value, False, False)
            Else
                mstrData = Replace(mstrData, strTagPrefix & "EUCountryName" & strTagSuffix, cFormat.ReplaceControls(strEUCountryName))
            End If

            'get quoting parameters from setup
            If mstrUseQuoting = "Y" Then
                ' These three tags are replaced only when the setup flag is exactly Y; otherwise
                ' they stay in the template untouched.
                ReplaceUDOtag(mstrData, "SalesPerson", drRow, "SALES_PERSON", "", False, False, "", False, "", "", "")
                ReplaceUDOtag(mstrData, "ValidityDays", drRow, "VALIDITY_DAYS", "", False, False, "", False, "", "", "")
                ReplaceUDOtag(mstrData, "RevisionNo", drRow, "REVISION_NO", "", False, False, "", False, "", "", "")
            End If

            ' No row column supplies this value. The column argument is DummyQueryEndField, and
            ' the text comes from mdl.AppVersion(4) in the tenth argument.
            ReplaceUDOtag(mstrData, "SoftwareVersion", drRow, "DummyQueryEndField", "", False, False, "", False, mdl.AppVersion(4), "", "")

            ' Assigned straight to a String, so DOCUMENT_STATUS must be non-null. AO becomes PUO
            ' and ZZ becomes CAN, and any other code is written to BASDAOrderStatus as it stands,
            ' again through the tenth argument.
            strOrderStatus = drRow("DOCUMENT_STATUS")
            Select Case strOrderStatus
                Case "AO"
                    strOrderStatus = "PUO"
                Case "ZZ"
                    strOrderStatus = "CAN"
            End Select
            ReplaceUDOtag(mstrData, "BASDAOrderStatus", drRow, "DummyQueryEndField", "", False, False, "", False, strOrderStatus, "", "")
        End If

        ' As in ReplaceInvoiceAddress, the flag is set no matter how many tags were actually
        ' replaced, for price lists and other documents alike.
        blnRequiresSaving = True

        ReplaceHeader = blnRequiresSaving
    End Function
End Class
