' Fills Windows Forms combo boxes with lookup lists: message masters read from SQL Server or,
' through OleDb, an Access database; a seven-year span around the current year; and the twelve
' abbreviated month names. The message query is built from the caller's filters and filled into a
' DataSet. Its first table becomes the combo's data source, with a placeholder row sorted to the
' top. The date helpers add plain string items, then pass a default text to
' FenbeNix.Net.ssControls.SetComboText that is built with the same formats as those items.
Imports FenbeNix
Public Class clsAllAppsPopulate

    ''' <summary>
    ''' Binds ctlToPop to CODE/DESCRIPTION rows. blnAccessDB picks the provider, so strConnectString
    ''' must suit it, and each call opens its own connection and closes it after the fill.
    ''' </summary>
    Public Shared Sub PopulateMessageMastersCombo(strConnectString As String, ctlToPop As ComboBox,
                                              ByVal strAppTitle As String, ByVal strType As String, ByVal blnMineOnly As Boolean,
                                              ByVal blnIncPublic As Boolean, ByVal blnActiveOnly As Boolean, ByVal blnCreditControl As Boolean, ByVal blnQuoting As Boolean,
                                              Optional ByVal strUserName As String = "", Optional ByVal blnAccessDB As Boolean = False, Optional strLanguageCode As String = "")

        Dim cnSQL As System.Data.SqlClient.SqlConnection = Nothing
        Dim cnAccess As System.Data.OleDb.OleDbConnection = Nothing


        Dim strSQL As String
        Dim i As Short = 0
        Dim blnworked As Boolean = False

        If blnAccessDB = True Then
            cnAccess = New System.Data.OleDb.OleDbConnection()
            cnAccess.ConnectionString = strConnectString
            cnAccess.Open()
        Else
            cnSQL = New System.Data.SqlClient.SqlConnection()
            cnSQL.ConnectionString = strConnectString
            cnSQL.Open()
        End If


        ' The literal first column ranks rows: real messages get 2 and the placeholder gets 1.
        ' ORDER BY 1, 3 therefore puts '<Select Message>' first and sorts the messages by name
        ' after it.
        strSQL = "SELECT 2," & vbCrLf
        strSQL = strSQL & " MESSAGE_ID AS CODE," & vbCrLf
        strSQL = strSQL & " MESSAGE_NAME AS DESCRIPTION" & vbCrLf
        ' Any title other than 'Results Processor' or 'Membership Management' reads
        ' PCSDBA.M_MESSAGE_MASTERS.
        Select Case strAppTitle
            Case "Results Processor"
                strSQL = strSQL & " FROM TblMessageMasters" & vbCrLf
            Case "Taltavel Extra", "FenbeNix"
                strSQL = strSQL & " FROM PCSDBA.M_MESSAGE_MASTERS" & vbCrLf
            Case "Membership Management"
                strSQL = strSQL & " FROM SSDBA_M_MessageMasters" & vbCrLf
            Case Else
                strSQL = strSQL & " FROM PCSDBA.M_MESSAGE_MASTERS" & vbCrLf

        End Select
        strSQL = strSQL & " WHERE MESSAGE_ID > 0" & vbCrLf
        ' Mine plus public ORs the two tests, mine alone restricts to the owner, public alone
        ' keeps non-private rows, and neither adds no condition.
        If blnMineOnly = True Then
            If blnIncPublic = True Then
                strSQL = strSQL & " AND (MESSAGE_OWNER = @USERNAME" & vbCrLf
                strSQL = strSQL & " OR MESSAGE_IS_PRIVATE = 'N')" & vbCrLf
            Else
                strSQL = strSQL & " AND MESSAGE_OWNER = @USERNAME" & vbCrLf
            End If
        Else
            If blnIncPublic = True Then
                strSQL = strSQL & " AND MESSAGE_IS_PRIVATE = 'N'" & vbCrLf
            End If
        End If

        ' The dunning flag is always filtered, so credit-control and ordinary lists never share a
        ' message; the quoting flag only narrows the list when it is requested.
        If blnCreditControl = True Then
            strSQL = strSQL & " AND MESSAGE_IS_DUNNING = 'Y'" & vbCrLf
        Else
            strSQL = strSQL & " AND MESSAGE_IS_DUNNING = 'N'" & vbCrLf
        End If

        If blnQuoting = True Then
            strSQL = strSQL & " AND MESSAGE_IS_QUOTING = 'Y'" & vbCrLf
        End If

        If blnActiveOnly = True Then
            strSQL = strSQL & " AND STATUS = 'A'" & vbCrLf
        End If

        If strLanguageCode <> "" Then
            strSQL = strSQL & " AND LANGUAGE_CODE = @LANGUAGECODE" & vbCrLf
        End If

        strSQL = strSQL & " AND MESSAGE_TYPE = @MESSAGETYPE" & vbCrLf
        strSQL = strSQL & " UNION" & vbCrLf
        strSQL = strSQL & " SELECT 1," & vbCrLf
        strSQL = strSQL & " 0," & vbCrLf
        strSQL = strSQL & " '<Select Message>'" & vbCrLf

        ' Access SQL needs a FROM on every SELECT, so the placeholder is read from a table. UNION
        ' collapses the identical repeated rows into one, which needs that table to hold at least
        ' one row.
        If blnAccessDB = True Then
            strSQL = strSQL & " FROM SSDBA_M_MessageMasters" & vbCrLf
        End If

        i = i + 1

        strSQL = strSQL & " ORDER BY 1, 3"

        If blnAccessDB = True Then


            Dim oCmd As New System.Data.OleDb.OleDbCommand(strSQL, cnAccess)
            ' OleDb binds parameters by position, so they are added in the order their names
            ' appear in the SQL: user name, language, then type.
            If blnMineOnly = True Then oCmd.Parameters.AddWithValue("@USERNAME", If(strUserName, ""))
            If strLanguageCode <> "" Then oCmd.Parameters.AddWithValue("@LANGUAGECODE", strLanguageCode)
            oCmd.Parameters.AddWithValue("@MESSAGETYPE", If(strType, ""))
            Dim oDA As New System.Data.OleDb.OleDbDataAdapter
            Dim oDS As New DataSet("dsLookup")

            oDA.SelectCommand = oCmd
            oDA.Fill(oDS, "Lookup")
            ' i is 1 here, so exactly two rows means the placeholder plus one message, and that
            ' message is then preselected.
            If oDS.Tables(0).Rows.Count = i + 1 Then blnworked = True
            ctlToPop.DataSource = Nothing  '<== *** DO NOT LEAVE OUT OR THE LISTINDEX WILL NOT 
            '*** CHANGE WHEN AN ITEM IS SELECTED VIA CODE AFTER 
            '*** ANY ITEM HAS BEEN MANUALLY SELECTED! ***
            ctlToPop.DataSource = oDS.Tables(0)
            ctlToPop.ValueMember = "CODE"
            ctlToPop.DisplayMember = "DESCRIPTION"

            oDA = Nothing
            oDS = Nothing
            cnAccess.Close()
        Else
            Dim sCmd As New SqlClient.SqlCommand(strSQL, cnSQL)
            If blnMineOnly = True Then sCmd.Parameters.AddWithValue("@USERNAME", If(strUserName, ""))
            If strLanguageCode <> "" Then sCmd.Parameters.AddWithValue("@LANGUAGECODE", strLanguageCode)
            sCmd.Parameters.AddWithValue("@MESSAGETYPE", If(strType, ""))
            Dim sDA As New SqlClient.SqlDataAdapter
            Dim sDS As New DataSet("dsLookup")

            sDA.SelectCommand = sCmd
            sDA.Fill(sDS, "Lookup")
            If sDS.Tables(0).Rows.Count = i + 1 Then blnworked = True

            ctlToPop.DataSource = Nothing  '<== *** DO NOT LEAVE OUT OR THE LISTINDEX WILL NOT 
            '*** CHANGE WHEN AN ITEM IS SELECTED VIA CODE AFTER 
            '*** ANY ITEM HAS BEEN MANUALLY SELECTED! ***
            ctlToPop.DataSource = sDS.Tables(0)
            ctlToPop.ValueMember = "CODE"
            ctlToPop.DisplayMember = "DESCRIPTION"

            sDA = Nothing
            sDS = Nothing
            cnSQL.Close()
        End If

        Try
            ' Example: the placeholder and one message give index 1, while three or more rows give
            ' index 0. If the list cannot hold the index, the setter throws and the combo is left
            ' at -1.
            If blnworked Then ctlToPop.SelectedIndex = i Else ctlToPop.SelectedIndex = 0
        Catch ex As Exception
            ctlToPop.SelectedIndex = -1
        End Try

    End Sub

    Public Shared Sub PopulateYearAndPeriod(cboToPopY As ComboBox, cboToPopM As ComboBox)
        Dim intYear As Integer = Year(Today)
        Dim i As Integer
        Dim strMonth As String
        Dim dt As DateTime

        ' Adds the seven years from three before to three after the current year. In January the
        ' month default falls in the previous year, so the year box is set back one year to match.
        With cboToPopY
            For i = -3 To 3
                .Items.Add((intYear + i).ToString)
            Next

            If Month(Today) = 1 Then
                FenbeNix.Net.ssControls.SetComboText(cboToPopY, (intYear - 1).ToString, False, False, False, False, "")
            Else
                FenbeNix.Net.ssControls.SetComboText(cboToPopY, intYear.ToString, False, False, False, False, "")
            End If
        End With

        With cboToPopM
            For i = 1 To 12
                ' The string is read day first whatever the culture. The year 2000 matters only as
                ' a valid date.
                strMonth = "01/" & Format(i, "00") & "/2000"
                dt = Date.ParseExact(strMonth, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
                ' Format uses the current culture, so the items are that culture's abbreviated
                ' month names.
                .Items.Add(Format(dt, "MMM"))
            Next
            ' The default is the month of the date ssEndOfLastMonth returns for Now, formatted
            ' "MMM" like the items.
            FenbeNix.Net.ssControls.SetComboText(cboToPopM, Format(FenbeNix.Net.ssDatesAndTimes.ssEndOfLastMonth(Now), "MMM"), False, False, False, False, "")
        End With
    End Sub

    ''' <summary>
    ''' Fills only the month box, with the same items and default as the month half of
    ''' PopulateYearAndPeriod.
    ''' </summary>
    Public Shared Sub PopulateMonths(cboToPopM As ComboBox)

        Dim i As Integer
        Dim strMonth As String
        Dim dt As DateTime


        With cboToPopM
            For i = 1 To 12
                strMonth = "01/" & Format(i, "00") & "/2000"
                dt = Date.ParseExact(strMonth, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
                .Items.Add(Format(dt, "MMM"))

            Next
            FenbeNix.Net.ssControls.SetComboText(cboToPopM, Format(FenbeNix.Net.ssDatesAndTimes.ssEndOfLastMonth(Now), "MMM"), False, False, False, False, "")
        End With

    End Sub
End Class
