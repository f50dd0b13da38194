' Fills the customer and delivery address placeholder tags in a document template, and counts a
' printed copy against the document's row in the database. Every address step reads the first row
' of mdsDocument. Each step writes its tags either into the worksheet range mxl or into the text
' buffer mstrData, depending on mblnUseExcel, so both paths must stay in step when tags change.
' ReplaceHeaderAndFooter calls the address, delivery, invoice, header and footer steps in that
' order and stops at the first failure that counts. Tags are built as strTagPrefix & name &
' strTagSuffix, with "a_" for the customer address and "d_" for the delivery address.
#Region "Imports"

Imports FenbeNix.Common
Imports System.Data.SqlClient

#End Region

Partial Public Class clsNewUDO

#Region "Module Variables"

#End Region

    ''' <summary>
    ''' Adds one to COPIES_PRINTED for the current company and document number, and returns True
    ''' only when the save reports exactly one changed row. For example, a stored 2 becomes 3 and a
    ''' NULL becomes 1.
    ''' </summary>
    Public Function SetDocumentAsPrinted() As Boolean

        Dim blnOK As Boolean = False

        Dim strSQL As String

        ' The connection is opened before the Try, so a failure to open it reaches the caller
        ' instead of giving False.
        Dim cn As New SqlConnection
        cn.ConnectionString = mdl.ConnectString
        cn.Open()

        Try

            strSQL = "SELECT DOCUMENT_NO," & vbNewLine
            strSQL += " COPIES_PRINTED" & vbNewLine
            strSQL += " FROM DSDBA.DOCUMENTS" & vbNewLine
            strSQL += " WHERE COMPANY = @Company" & vbNewLine
            strSQL += " AND DOCUMENT_NO = @DocumentNo"

            Dim sqlCommand As New SqlCommand(strSQL, cn)
            sqlCommand.Parameters.AddWithValue("@Company", mdl.CompanyCode)
            ' A Nothing document number is sent as an empty string, because AddWithValue needs a
            ' value here.
            sqlCommand.Parameters.AddWithValue("@DocumentNo", If(mstrDocumentNo, ""))
            Dim sqlDataAdapter As New SqlDataAdapter
            Dim sqlDataSet As New DataSet("dsUpdate")
            sqlDataAdapter.SelectCommand = sqlCommand
            sqlDataAdapter.Fill(sqlDataSet, "Documents")
            ' The command builder makes the UPDATE from this SELECT when the adapter's Update
            ' runs; nothing is written before that point.
            Dim sqlCommandBuilder As New SqlCommandBuilder(sqlDataAdapter)

            Dim r As DataRow
            Dim ret As Integer

            Dim intPrinted As Integer
            Using (cn)
                ' If no document matches, Rows(0) throws, the Catch below takes it, and the method
                ' returns False.
                r = sqlDataSet.Tables(0).Rows(0)
                If r.IsNull("COPIES_PRINTED") = True Then
                    intPrinted = 0
                Else
                    intPrinted = CType(r.Item("COPIES_PRINTED"), Int32)
                End If
                intPrinted = intPrinted + 1
                r.Item("COPIES_PRINTED") = intPrinted
                ' Update returns the number of rows it changed, and only a result of 1 is treated
                ' as success.
                ret = sqlDataAdapter.Update(sqlDataSet, "Documents")
            End Using
            If ret = 1 Then
                blnOK = True
            End If

            sqlDataAdapter = Nothing
            sqlDataSet = Nothing

        Catch ex As Exception

            'ignore errors because some databases may not have the copies_printed
            'column on the documents table

        End Try

        cn.Close()

        Return blnOK

    End Function

    ''' <summary>
    ''' Returns True only when every step that is checked succeeds. An empty document dataset
    ''' returns False at once, because the function returns before blnOK is set.
    ''' </summary>
    Private Function ReplaceHeaderAndFooter() As Boolean

        Dim blnOK As Boolean = False

        'check that we have a valid dataset
        If mdsDocument.Tables(0).Rows.Count = 0 Then Exit Function

        'replace the dataset into the excel sheet
        Dim blnReturn As Boolean

        ' The address steps return False for requirements and price lists, so for those
        ' documents their result is not checked and the header and footer are still replaced.
        blnReturn = ReplaceAddress()
        If blnReturn = False AndAlso Not (mblnIsRequirement OrElse mblnIsPriceList) Then Exit Function
        blnReturn = ReplaceDeliveryAddress()
        If blnReturn = False AndAlso Not (mblnIsRequirement OrElse mblnIsPriceList) Then Exit Function
        blnReturn = ReplaceInvoiceAddress()
        If blnReturn = False AndAlso Not (mblnIsRequirement OrElse mblnIsPriceList) Then Exit Function
        blnReturn = ReplaceHeader()
        ' A header failure stops the run for every document type, requirements and price lists
        ' included.
        If blnReturn = False Then Exit Function
        ' The footer's result is ignored, so a footer problem still gives True.
        ReplaceFooter()

        blnOK = True

        Return blnOK

    End Function

#Region "Address Functions"

    ''' <summary>
    ''' Puts the customer address fields from the first document row into their own tags and into
    ''' one combined tag. For requirements and price lists it returns False and changes nothing.
    ''' </summary>
    Private Function ReplaceAddress() As Boolean

        'we have 8 distinct pieces of the address
        '1. Address Name
        '2. Address1
        '3. Address2
        '4. Address3
        '5. Post Town
        '6. County
        '7. Country
        '8. Post Code

        'distinct from these is a concatenated address, which should
        'comprise of the above fields EXCEPT any blank fields. These
        'should be concatenated together, separated by line breaks.

        Dim blnOK As Boolean = False

        ' Array slots 1 to 8 follow the numbered list above, and slot 0 is never used. Every slot
        ' starts as "", so a NULL field replaces its tag with nothing and leaves no tag text
        ' behind.
        Dim astrAddress(8) As String
        Dim r As DataRow

        If mblnIsRequirement = True Then Exit Function
        If mblnIsPriceList = True Then Exit Function

        ' Assumes at least one row; ReplaceHeaderAndFooter checks this before calling.
        r = mdsDocument.Tables(0).Rows(0)

        'set default array values
        Dim i As Short
        For i = 0 To 8
            astrAddress(i) = ""
        Next

        'get the value for each piece of the address and put it in the array
        If r.IsNull("address_name") = False Then
            ' Each non-NULL field goes through cFormat.ReplaceControls before it is stored, so
            ' both output paths and the combined address use the same cleaned text.
            astrAddress(1) = cFormat.ReplaceControls(CStr(r.Item("address_name")))
        End If
        If r.IsNull("address1") = False Then
            astrAddress(2) = cFormat.ReplaceControls(CStr(r.Item("address1")))
        End If
        If r.IsNull("address2") = False Then
            astrAddress(3) = cFormat.ReplaceControls(CStr(r.Item("address2")))
        End If
        If r.IsNull("address3") = False Then
            astrAddress(4) = cFormat.ReplaceControls(CStr(r.Item("address3")))
        End If
        If r.IsNull("post_town") = False Then
            astrAddress(5) = cFormat.ReplaceControls(CStr(r.Item("post_town")))
        End If
        If r.IsNull("county") = False Then
            astrAddress(6) = cFormat.ReplaceControls(CStr(r.Item("county")))
        End If
        If r.IsNull("country") = False Then
            astrAddress(7) = cFormat.ReplaceControls(CStr(r.Item("country")))
        End If
        If r.IsNull("post_code") = False Then
            astrAddress(8) = cFormat.ReplaceControls(CStr(r.Item("post_code")))
        End If

        'replace them into the template
        If mblnUseExcel = True Then

            With mxl
                ' The fifth argument of Range.Replace is MatchCase, so a tag only matches when its
                ' case is exactly the same.
                .Cells.Replace(strTagPrefix & "a_AddressName" & strTagSuffix, astrAddress(1), , , True)
                .Cells.Replace(strTagPrefix & "a_Address1" & strTagSuffix, astrAddress(2), , , True)
                .Cells.Replace(strTagPrefix & "a_Address2" & strTagSuffix, astrAddress(3), , , True)
                .Cells.Replace(strTagPrefix & "a_Address3" & strTagSuffix, astrAddress(4), , , True)
                .Cells.Replace(strTagPrefix & "a_PostTown" & strTagSuffix, astrAddress(5), , , True)
                .Cells.Replace(strTagPrefix & "a_County" & strTagSuffix, astrAddress(6), , , True)
                .Cells.Replace(strTagPrefix & "a_Country" & strTagSuffix, astrAddress(7), , , True)
                .Cells.Replace(strTagPrefix & "a_PostCode" & strTagSuffix, astrAddress(8), , , True)
                ' Quotes ("QT") never get the address tag filled. The tag is also left as it is
                ' when tag_value is NULL.
                If mstrDocumentType <> "QT" Then
                    If r.IsNull("tag_value") = False Then
                        ' The Excel path passes the raw field value, while the text path below
                        ' turns it into a string and runs it through cFormat.ReplaceControls.
                        .Cells.Replace(strTagPrefix & "a_AddressTag" & strTagSuffix, r.Item("tag_value"), , , True)
                    End If
                End If
            End With

        Else

            ' VB's Replace compares in binary mode by default, so the text path also matches tags
            ' by exact case.
            mstrData = Replace(mstrData, strTagPrefix & "a_AddressName" & strTagSuffix, astrAddress(1))
            mstrData = Replace(mstrData, strTagPrefix & "a_Address1" & strTagSuffix, astrAddress(2))
            mstrData = Replace(mstrData, strTagPrefix & "a_Address2" & strTagSuffix, astrAddress(3))
            mstrData = Replace(mstrData, strTagPrefix & "a_Address3" & strTagSuffix, astrAddress(4))
            mstrData = Replace(mstrData, strTagPrefix & "a_PostTown" & strTagSuffix, astrAddress(5))
            mstrData = Replace(mstrData, strTagPrefix & "a_County" & strTagSuffix, astrAddress(6))
            mstrData = Replace(mstrData, strTagPrefix & "a_Country" & strTagSuffix, astrAddress(7))
            mstrData = Replace(mstrData, strTagPrefix & "a_PostCode" & strTagSuffix, astrAddress(8))
            If mstrDocumentType <> "QT" Then
                If r.IsNull("tag_value") = False Then
                    mstrData = Replace(mstrData, strTagPrefix & "a_AddressTag" & strTagSuffix, cFormat.ReplaceControls(CStr(r.Item("tag_value"))))
                End If
            End If

        End If

        'now do the concatenated address
        Dim strAddress As String
        strAddress = ""
        ' Joins the non-empty parts in order with one separator between them. For example, name
        ' "Acme", empty Address1, Address2 "1 High St" and post code "AB1" give "Acme", "1 High
        ' St" and "AB1" on three lines, with no blank line for Address1.
        For i = 1 To 8
            If Len(astrAddress(i)) > 0 Then
                If strAddress = "" Then
                    strAddress = astrAddress(i)
                Else
                    ' Excel breaks lines inside a cell with a bare line feed, while the text
                    ' output uses strNewLine.
                    If mblnUseExcel = True Then
                        strAddress = strAddress & vbLf & astrAddress(i)
                    Else
                        If Right(strAddress, 1) = "," Then
                            strAddress = strAddress & strNewLine & astrAddress(i)
                        Else
                            strAddress = strAddress & strNewLine & astrAddress(i)
                        End If
                    End If
                End If
            End If
        Next i

        ' The combined tag is replaced after the single-field tags, so it always uses the same
        ' cleaned values.
        If mblnUseExcel = True Then
            mxl.Cells.Replace(strTagPrefix & "a_EntireAddress" & strTagSuffix, strAddress, , , True)
        Else
            mstrData = Replace(mstrData, strTagPrefix & "a_EntireAddress" & strTagSuffix, strAddress)
        End If

        blnOK = True

        Return blnOK

    End Function

    ''' <summary>
    ''' Does the same as ReplaceAddress, but reads the dely_ columns and fills the "d_" tags. It
    ''' returns False for requirements and price lists, and it also expects the first document row
    ''' to exist.
    ''' </summary>
    Private Function ReplaceDeliveryAddress() As Boolean

        'we have 8 distinct pieces of the address
        '1. Address Name
        '2. Address1
        '3. Address2
        '4. Address3
        '5. Post Town
        '6. County
        '7. Country
        '8. Post Code

        'distinct from these is a concatenated address, which should
        'comprise of the above fields EXCEPT any blank fields. These
        'should be concatenated together, separated by line breaks.

        Dim blnOK As Boolean = False

        ' Slots 1 to 8 follow the numbered list above and start as "", so a NULL delivery field
        ' clears its tag.
        Dim astrAddress(8) As String
        Dim r As DataRow

        If mblnIsRequirement = True Then Exit Function
        If mblnIsPriceList = True Then Exit Function

        r = mdsDocument.Tables(0).Rows(0)

        'set default array values
        Dim i As Short
        For i = 0 To 8
            astrAddress(i) = ""
        Next

        'get the value for each piece of the address and put it in the array
        If r.IsNull("dely_address_name") = False Then
            ' Each delivery field is cleaned with cFormat.ReplaceControls before it is stored, as
            ' in ReplaceAddress.
            astrAddress(1) = cFormat.ReplaceControls(CStr(r.Item("dely_address_name")))
        End If
        If r.IsNull("dely_address1") = False Then
            astrAddress(2) = cFormat.ReplaceControls(CStr(r.Item("dely_address1")))
        End If
        If r.IsNull("dely_address2") = False Then
            astrAddress(3) = cFormat.ReplaceControls(CStr(r.Item("dely_address2")))
        End If
        If r.IsNull("dely_address3") = False Then
            astrAddress(4) = cFormat.ReplaceControls(CStr(r.Item("dely_address3")))
        End If
        If r.IsNull("dely_post_town") = False Then
            astrAddress(5) = cFormat.ReplaceControls(CStr(r.Item("dely_post_town")))
        End If
        If r.IsNull("dely_county") = False Then
            astrAddress(6) = cFormat.ReplaceControls(CStr(r.Item("dely_county")))
        End If
        If r.IsNull("dely_country") = False Then
            astrAddress(7) = cFormat.ReplaceControls(CStr(r.Item("dely_country")))
        End If
        If r.IsNull("dely_post_code") = False Then
            astrAddress(8) = cFormat.ReplaceControls(CStr(r.Item("dely_post_code")))
        End If

        'replace them into the template
        If mblnUseExcel = True Then

            With mxl
                .Cells.Replace(strTagPrefix & "d_AddressName" & strTagSuffix, astrAddress(1), , , True)
                .Cells.Replace(strTagPrefix & "d_Address1" & strTagSuffix, astrAddress(2), , , True)
                .Cells.Replace(strTagPrefix & "d_Address2" & strTagSuffix, astrAddress(3), , , True)
                .Cells.Replace(strTagPrefix & "d_Address3" & strTagSuffix, astrAddress(4), , , True)
                .Cells.Replace(strTagPrefix & "d_PostTown" & strTagSuffix, astrAddress(5), , , True)
                .Cells.Replace(strTagPrefix & "d_County" & strTagSuffix, astrAddress(6), , , True)
                .Cells.Replace(strTagPrefix & "d_Country" & strTagSuffix, astrAddress(7), , , True)
                .Cells.Replace(strTagPrefix & "d_PostCode" & strTagSuffix, astrAddress(8), , , True)
                ' As with the customer address, quotes skip the delivery tag, and a NULL
                ' dely_tag_value leaves the tag unchanged.
                If mstrDocumentType <> "QT" Then
                    If r.IsNull("dely_tag_value") = False Then
                        .Cells.Replace(strTagPrefix & "d_AddressTag" & strTagSuffix, r.Item("dely_tag_value"), , , True)
                    End If
                End If
            End With

        Else

            mstrData = Replace(mstrData, strTagPrefix & "d_AddressName" & strTagSuffix, astrAddress(1))
            mstrData = Replace(mstrData, strTagPrefix & "d_Address1" & strTagSuffix, astrAddress(2))
            mstrData = Replace(mstrData, strTagPrefix & "d_Address2" & strTagSuffix, astrAddress(3))
            mstrData = Replace(mstrData, strTagPrefix & "d_Address3" & strTagSuffix, astrAddress(4))
            mstrData = Replace(mstrData, strTagPrefix & "d_PostTown" & strTagSuffix, astrAddress(5))
            mstrData = Replace(mstrData, strTagPrefix & "d_County" & strTagSuffix, astrAddress(6))
            mstrData = Replace(mstrData, strTagPrefix & "d_Country" & strTagSuffix, astrAddress(7))
            mstrData = Replace(mstrData, strTagPrefix & "d_PostCode" & strTagSuffix, astrAddress(8))
            If mstrDocumentType <> "QT" Then
                If r.IsNull("dely_tag_value") = False Then
                    mstrData = Replace(mstrData, strTagPrefix & "d_AddressTag" & strTagSuffix, cFormat.ReplaceControls(CStr(r.Item("dely_tag_value"))))
                End If
            End If

        End If

        'now do the concatenated address
        Dim strAddress As String
        strAddress = ""
        ' Builds the combined delivery address the same way as ReplaceAddress: empty parts are
        ' skipped, with vbLf between parts in Excel and strNewLine in text output.
        For i = 1 To 8
            If Len(astrAddress(i)) > 0 Then
                If strAddress = "" Then
                    strAddress = astrAddress(i)
                Else
                    If mblnUseExcel = True Then
                        strAddress = strAddress & vbLf & astrAddress(i)
                    Else
                        If Right(strAddress, 1) = "," Then
                            strAddress = strAddress & strNewLine & astrAddress(i)
                        Else
                            strAddress = strAddress & strNewLine & astrAddress(i)
                        End If
                    End If
                End If
            End If
        Next i

        ' The d_EntireAddress tag is replaced in whichever output the template uses, and the
        ' method then reports success.
        If mblnUseExcel = True Then
            mxl.Cells.Replace(strTagPrefix & "d_EntireAddress" & strTagSuffix, strAddress, , , True)
        Else
            mstrData = Replace(mstrData, strTagPrefix & "d_EntireAddress" & strTagSuffix, strAddress)
        End If

        blnOK = True

        Return blnOK

    End Function

#End Region

End Class
