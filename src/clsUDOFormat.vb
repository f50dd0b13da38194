' Loads one print format definition from the database and answers questions about it: file
' extension, character replacements, the SHUFFLE_BLANKS flag, newline code, and tag prefix and
' suffix. Retrieve or GetExtension must run first. Each replaces mdsFormat and, when rows come
' back, mdrFormat, and all the other methods read these. Every getter checks for a missing DataSet
' or zero rows and then returns a fixed default, so calling them before any load is allowed.
' Retrieve also records the PX mode, which reads a second table without replacement pairs and
' makes ReplaceControls return its input unchanged.
Imports FenbeNix.Net

'''561***************************************************************************
'''561* Description:
'''561* Formats are used to change the look of text for specific printers
'''561* A blank certificate would have tags in place of text that was meant
'''561* to be entered into the space
'''561* for example, <x> tags are used to tell the software where to enter the
'''561* product texts
'''561*
'''561***************************************************************************

Public Class clsUDOFormat

    Private mdl As FenbeNix.Common.clsDatabaseLogon
    ''' <summary>
    ''' The getters test the row count of mdsFormat before reading mdrFormat, because mdrFormat
    ''' keeps an older row when a later query finds nothing.
    ''' </summary>
    Private mdsFormat As DataSet
    Private mdrFormat As DataRow
    ''' <summary>
    ''' Set only by Retrieve; GetExtension leaves it as it was.
    ''' </summary>
    Private mblnPX As Boolean

    Sub New(ByVal dl As FenbeNix.Common.clsDatabaseLogon)
        mdl = dl
    End Sub

    ''' <summary>
    ''' Loads format ai_format and returns its row count. Without blnPX the join gives one row per
    ''' replacement control, or one row with an empty CONTROL for a format with no replacements.
    ''' With blnPX there is one row, and constant values sit in the CONTROL and REPLACEMENT places
    ''' by position only, with SHUFFLE_BLANKS named.
    ''' </summary>
    Public Function Retrieve(ByVal ai_format As Integer, ByVal blnPX As Boolean) As Integer
        '
        Dim as_sql As String
        Dim lngRowCount As Integer
        Dim cmdFormat As SqlClient.SqlCommand
        Dim cnnFormat As SqlClient.SqlConnection
        Dim adpFormat As SqlClient.SqlDataAdapter
        '
        Retrieve = 0
        ' ------------------------------------------------------------------
        ' Set up Connection
        ' ------------------------------------------------------------------
        cnnFormat = New SqlClient.SqlConnection
        cnnFormat.ConnectionString = mdl.ConnectString
        ' Open runs before the Try, so a failed Open propagates without reaching Finally. Once the
        ' connection is open, Finally closes it even when Fill throws.
        cnnFormat.Open()
        Try
        '
        ' Changes for Infor M3
        mblnPX = blnPX
        '
        ' Find any replacement controls in format template
        '
        If blnPX Then
            ' ai_format is an Integer, so its text in the WHERE clause holds only digits and an
            ' optional minus sign.
            as_sql = "SELECT" + vbTab + "F.FORMAT_ID," + vbCrLf
            as_sql += " F.FORMAT_DESCRIPTION," + vbCrLf
            as_sql += " F.FORMAT_EXTENSION," + vbCrLf
            as_sql += " 'JaneQSample'," + vbCrLf
            as_sql += " 'JaneQSample'," + vbCrLf
            as_sql += " 'N' AS SHUFFLE_BLANKS," + vbCrLf
            as_sql += " F.NEWLINE," + vbCrLf
            as_sql += " F.TAGPREFIX," + vbCrLf
            as_sql += " F.TAGSUFFIX" + vbCrLf
            as_sql += " FROM PCSDBA.S_PRINT_TYPE_FORMATS F"
            as_sql += " WHERE F.FORMAT_ID = " + CStr(ai_format)
        Else
            ' ISNULL lets ReplaceControls compare against an empty string instead of DBNull. An
            ' empty CONTROL never equals a single character, so such a row replaces nothing.
            as_sql = "SELECT" + vbTab + "F.FORMAT_ID," + vbCrLf
            as_sql += " F.FORMAT_DESCRIPTION," + vbCrLf
            as_sql += " F.FORMAT_EXTENSION," + vbCrLf
            as_sql += " ISNULL(FR.CONTROL, '') AS CONTROL," + vbCrLf
            as_sql += " FR.REPLACEMENT," + vbCrLf
            as_sql += " F.SHUFFLE_BLANKS," + vbCrLf
            as_sql += " F.NEWLINE," + vbCrLf
            as_sql += " F.TAGPREFIX," + vbCrLf
            as_sql += " F.TAGSUFFIX" + vbCrLf
            as_sql += " FROM DSDBA.PRINT_TYPE_FORMATS F" + vbCrLf
            as_sql += " LEFT JOIN DSDBA.PRINT_TYPE_FORMAT_REPLACEMENTS FR" + vbCrLf
            as_sql += " ON FR.FORMAT_ID = F.FORMAT_ID" + vbCrLf
            as_sql += " WHERE F.FORMAT_ID = " + CStr(ai_format)
        End If
        '
        cmdFormat = New SqlClient.SqlCommand(as_sql, cnnFormat)
        adpFormat = New SqlClient.SqlDataAdapter
        ' Every call builds a new DataSet. The table is named Format but is read by index 0.
        mdsFormat = New DataSet("mdsFormat")
        adpFormat.SelectCommand = cmdFormat
        adpFormat.Fill(mdsFormat, "Format")
        lngRowCount = mdsFormat.Tables(0).Rows.Count
        '
        ' Return row count, one row for each control
        '
        If lngRowCount > 0 Then
            ' Only the first row is kept. Extension, shuffle flag, newline and tag columns come
            ' from the format table and repeat in every joined row, so any row would give the same
            ' values.
            mdrFormat = mdsFormat.Tables(0).Rows(0)
        End If
        Retrieve = lngRowCount
        ' 
        adpFormat = Nothing
        Finally
            cnnFormat.Close()
        End Try
        '
    End Function

    ''' <summary>
    ''' Returns FORMAT_EXTENSION from the first row, or "" when there are no rows. It also
    ''' replaces mdsFormat, and mdrFormat when rows come back.
    ''' </summary>
    Public Function GetExtension(ByVal ai_format As Integer, ByVal blnPX As Boolean) As String
        '
        Dim as_sql As String
        Dim cmdFormat As SqlClient.SqlCommand
        Dim cnnFormat As SqlClient.SqlConnection
        Dim adpFormat As SqlClient.SqlDataAdapter
        '
        GetExtension = ""
        ' ------------------------------------------------------------------
        ' Set up Connection
        ' ------------------------------------------------------------------
        cnnFormat = New SqlClient.SqlConnection
        ' Uses the same queries and connection handling as Retrieve, but does not set mblnPX, so
        ' ReplaceControls keeps following the mode of the last Retrieve.
        cnnFormat.ConnectionString = mdl.ConnectString
        cnnFormat.Open()
        Try
        '
        If blnPX Then
            as_sql = "SELECT" + vbTab + "F.FORMAT_ID," + vbCrLf
            as_sql += " F.FORMAT_DESCRIPTION," + vbCrLf
            as_sql += " F.FORMAT_EXTENSION," + vbCrLf
            as_sql += " 'JaneQSample'," + vbCrLf
            as_sql += " 'JaneQSample'," + vbCrLf
            as_sql += " 'N' AS SHUFFLE_BLANKS," + vbCrLf
            as_sql += " F.NEWLINE," + vbCrLf
            as_sql += " F.TAGPREFIX," + vbCrLf
            as_sql += " F.TAGSUFFIX" + vbCrLf
            as_sql += " FROM PCSDBA.S_PRINT_TYPE_FORMATS F"
            as_sql += " WHERE F.FORMAT_ID = " + CStr(ai_format)
        Else
            as_sql = "SELECT" + vbTab + "F.FORMAT_ID," + vbCrLf
            as_sql += " F.FORMAT_DESCRIPTION," + vbCrLf
            as_sql += " F.FORMAT_EXTENSION," + vbCrLf
            as_sql += " ISNULL(FR.CONTROL, '') AS CONTROL," + vbCrLf
            as_sql += " FR.REPLACEMENT," + vbCrLf
            as_sql += " F.SHUFFLE_BLANKS," + vbCrLf
            as_sql += " F.NEWLINE," + vbCrLf
            as_sql += " F.TAGPREFIX," + vbCrLf
            as_sql += " F.TAGSUFFIX" + vbCrLf
            as_sql += " FROM DSDBA.PRINT_TYPE_FORMATS F" + vbCrLf
            as_sql += " LEFT JOIN DSDBA.PRINT_TYPE_FORMAT_REPLACEMENTS FR" + vbCrLf
            as_sql += " ON FR.FORMAT_ID = F.FORMAT_ID" + vbCrLf
            as_sql += " WHERE F.FORMAT_ID = " + CStr(ai_format)
        End If
        '
        cmdFormat = New SqlClient.SqlCommand(as_sql, cnnFormat)
        adpFormat = New SqlClient.SqlDataAdapter
        mdsFormat = New DataSet("mdsFormat")
        adpFormat.SelectCommand = cmdFormat
        adpFormat.Fill(mdsFormat, "Format")
        '
        If mdsFormat.Tables(0).Rows.Count > 0 Then
            ' With zero rows the result stays an empty string, and mdsFormat now reports no rows,
            ' so the getters fall back to their defaults.
            mdrFormat = mdsFormat.Tables(0).Rows(0)
            GetExtension = mdrFormat.Item("FORMAT_EXTENSION")
        End If
        '
        adpFormat = Nothing
        Finally
            cnnFormat.Close()
        End Try
        '
    End Function

    ''' <summary>
    ''' Applies the loaded extension to a file name, or returns the name as given when nothing is
    ''' loaded or no rows came back. With extension pdf, report.txt becomes report.pdf through
    ''' Path.ChangeExtension, and report becomes report.pdf by appending.
    ''' </summary>
    Public Function SetExtension(ByVal as_file As String) As String
        '
        Dim ln_pos As Integer
        '
        If mdsFormat IsNot Nothing Then
            If mdsFormat.Tables(0).Rows.Count > 0 Then
                ' InStr looks for a dot anywhere, so a dot in a folder name alone still takes the
                ' ChangeExtension branch, which then appends the extension because the file part
                ' has none.
                ln_pos = InStr(as_file, ".")
                If ln_pos > 0 Then
                    SetExtension = System.IO.Path.ChangeExtension(as_file, mdrFormat.Item("FORMAT_EXTENSION"))
                Else
                    SetExtension = as_file & "." & mdrFormat.Item("FORMAT_EXTENSION")
                End If
            Else
                SetExtension = as_file
            End If
        Else
            SetExtension = as_file
        End If
        '
    End Function

    ''' <summary>
    ''' Rebuilds the text one character at a time from the CONTROL to REPLACEMENT pairs loaded by
    ''' Retrieve, copying characters that match no control as they are.
    ''' </summary>
    Public Function ReplaceControls(ByVal as_value As String) As String
        '
        Dim ln_count As Long
        Dim ln_length As Long
        Dim ln_pos As Long
        Dim ln_find As Long
        Dim li_arr_pos As Int16
        Dim lrw_replace As DataRow
        Dim as_current As String
        Dim as_array(-1) As Char
        '
        ' Changes for M3
        '       No form replacements
        '
        If Not mblnPX Then
            ' Text that is empty or only spaces comes back unchanged. In PX mode all text comes
            ' back unchanged, since those rows have no named CONTROL or REPLACEMENT columns.
            If Len(Trim(as_value)) = 0 Then
                ReplaceControls = as_value
                Exit Function
            End If
        Else
            ReplaceControls = as_value
            Exit Function
        End If
        ' 
        as_current = ""
        If mdsFormat Is Nothing Then
            ReplaceControls = as_value
            Exit Function
        End If
        '
        ln_count = mdsFormat.Tables(0).Rows.Count
        If ln_count > 0 Then
            '
            ' Created an array of characters (rather than a series of strings)
            ' and loop through them
            '
            ln_length = Len(as_value)
            as_array = as_value.ToCharArray
            ' Each character is checked against every row. For example, a row with CONTROL | and
            ' REPLACEMENT " - " turns A|B into A - B.
            For ln_pos = 0 To ln_length - 1
                ln_find = -1
                ' The loop does not stop at a match, so when two rows share a control character,
                ' the later row's replacement wins.
                For li_arr_pos = 0 To ln_count - 1
                    lrw_replace = mdsFormat.Tables(0).Rows(li_arr_pos)
                    If lrw_replace.Item("control") = as_array(ln_pos) Then
                        ln_find = li_arr_pos
                    End If
                Next
                '
                ' Found a match with a known control character
                '
                If ln_find >= 0 Then
                    lrw_replace = mdsFormat.Tables(0).Rows(ln_find)
                    as_current += lrw_replace.Item("replacement")
                Else
                    '
                    ' Wasn't found in list - accept it as a literal
                    '
                    as_current += as_array(ln_pos).ToString
                End If
            Next
            '
            ReplaceControls = as_current
            '
        Else
            '
            ' Just return the source text
            '
            ReplaceControls = as_value
        End If

    End Function

    ''' <summary>
    ''' Returns True when nothing is loaded or no rows came back, and otherwise whether
    ''' SHUFFLE_BLANKS equals Y. The PX query fixes that column to N, so PX formats give False.
    ''' </summary>
    Public Function GetAddressSetting() As Boolean
        '
        If mdsFormat Is Nothing Then
            GetAddressSetting = True
            Exit Function
        Else
            If mdsFormat.Tables(0).Rows.Count > 0 Then
                GetAddressSetting = (mdrFormat.Item("shuffle_blanks") = "Y")
            Else
                GetAddressSetting = True
            End If
        End If
        '
    End Function

    ''' <summary>
    ''' A NULL NEWLINE is mapped to an empty string, the same value returned when nothing is loaded.
    ''' </summary>
    Public Function GetNewLineCode() As String
        '
        If mdsFormat Is Nothing Then
            GetNewLineCode = ""
            Exit Function
        Else
            If mdsFormat.Tables(0).Rows.Count > 0 Then
                If mdrFormat.IsNull("newline") Then
                    GetNewLineCode = ""
                Else
                    GetNewLineCode = mdrFormat.Item("newline")
                End If

            Else
                GetNewLineCode = ""
            End If
        End If
        '
    End Function

    ''' <summary>
    ''' Falls back to &gt;&gt; when no format data is available, pairing with the &lt;&lt; default
    ''' of GetTagPrefix; otherwise TAGSUFFIX is returned as stored.
    ''' </summary>
    Public Function GetTagSuffix() As String
        '
        If mdsFormat Is Nothing Then
            GetTagSuffix = ">>"
            Exit Function
        Else
            If mdsFormat.Tables(0).Rows.Count > 0 Then
                GetTagSuffix = mdrFormat.Item("tagsuffix")
            Else
                GetTagSuffix = ">>"
            End If
        End If
        ' 
    End Function

    ''' <summary>
    ''' Returns TAGPREFIX from the loaded row, and &lt;&lt; under the same fallback conditions as
    ''' GetTagSuffix.
    ''' </summary>
    Public Function GetTagPrefix() As String
        '
        If mdsFormat Is Nothing Then
            GetTagPrefix = "<<"
            Exit Function
        Else
            If mdsFormat.Tables(0).Rows.Count > 0 Then
                GetTagPrefix = mdrFormat.Item("tagprefix")
            Else
                GetTagPrefix = "<<"
            End If
        End If
        ' 
    End Function

End Class
