' Part of the stand-in for the maker's FenbeNix.Common library: the small dialogs the screens open,
' each a plain form built in code on the library's dialog base.
Namespace FenbeNix.Common

    Public Class clsCommonForms

        ' The chosen date, or Date.MinValue when cancelled.
        Public Shared Function ShowSelectDateDialog(strTitle As String) As Date
            Dim dtp As New DateTimePicker With {.Format = DateTimePickerFormat.Short}
            Return If(ShowDialog(strTitle, dtp, 260, 110), dtp.Value.Date, Date.MinValue)
        End Function

        ' Adds ("New") or amends ("Edit", the row of strUser and strDateText) an account diary comment;
        ' True when a row was written.
        Public Shared Function ShowAccountCommentsForm(dl As clsDatabaseLogon, strLedger As String, strAccount As String, strMode As String, strUser As String, strDateText As String) As Boolean
            Const strKey As String = " WHERE COMPANY = @Company AND LEDGER = @Ledger AND ACCOUNT = @Account AND COMMENT_DATE = @Date AND USERID = @User"
            Dim args() As Object = {"@Company", dl.CompanyCode, "@Ledger", strLedger, "@Account", strAccount, "@Date", strDateText, "@User", strUser}
            Dim txt As TextBox = NewTextBox(False)
            If strMode = "Edit" Then
                Dim dt As DataTable = GetTable(dl.ConnectString, "SELECT COMMENTS FROM DSDBA.ACCOUNT_COMMENTS" & strKey, args)
                If dt.Rows.Count = 0 Then Return False
                txt.Text = dt.Rows(0)(0).ToString
            End If
            If Not ShowDialog(strMode & " comment for account " & strAccount, txt, 500, 300) Then Return False
            If strMode = "Edit" Then
                Return Execute(dl.ConnectString, "UPDATE DSDBA.ACCOUNT_COMMENTS SET COMMENTS = @Comments" & strKey, args.Concat({"@Comments", txt.Text}).ToArray) = 1
            End If
            Return clsProactisComments.AddAccountComment(dl, strLedger, strAccount, txt.Text)
        End Function

        ' The entered comment, or ssUserCancelledString when cancelled. The callers' other arguments
        ' are always False, 0 or "" and change nothing here.
        Public Shared Function ShowSeparateCommentsForm(blnOption1 As Boolean, blnOption2 As Boolean, strDocumentNo As String, intOption1 As Integer, intOption2 As Integer, strOption1 As String, blnOption3 As Boolean, blnOption4 As Boolean, strOption2 As String, intOption3 As Integer) As String
            Dim txt As TextBox = NewTextBox(False)
            Return If(ShowDialog("Comment for document " & strDocumentNo, txt, 500, 300), txt.Text, FenbeNix.Net.ssStrings.ssUserCancelledString())
        End Function

        ' Shows the document's comments (PCSDBA.D_DOCUMENT_COMMENTS) read-only; nothing for a document
        ' number without a number after its four-letter label. The callers' other arguments are
        ' constant and change nothing here.
        Public Shared Sub ShowDocumentCommentsViewer(dl As clsDatabaseLogon, strDocumentNo As String, intOption1 As Integer, blnOption1 As Boolean, blnOption2 As Boolean, strOption As String, blnOption3 As Boolean)
            If Not IsNumeric(Mid(strDocumentNo, 5)) Then Exit Sub
            Dim dt As DataTable = GetTable(dl.ConnectString, "SELECT COMMENT_TYPE, COMMENTS FROM PCSDBA.D_DOCUMENT_COMMENTS" _
                & " WHERE COMPANY = @Company AND DOCUMENT_LABEL = @Label AND DOCUMENT_NO = @Number",
                "@Company", dl.CompanyCode, "@Label", Left(strDocumentNo, 4), "@Number", CInt(Mid(strDocumentNo, 5)))
            Dim txt As TextBox = NewTextBox(True)
            txt.Text = String.Join(vbCrLf, dt.Rows.Cast(Of DataRow).Select(Function(dr) dr(0).ToString & ": " & dr(1).ToString))
            ShowDialog("Comments for document " & strDocumentNo, txt, 500, 300)
        End Sub

        Public Shared Sub ShoweTradingHistoryForm(dl As clsDatabaseLogon, strDocumentNo As String, dt As DataTable)
            Dim dgv As New DataGridView With {.DataSource = dt, .ReadOnly = True, .AllowUserToAddRows = False}
            ShowDialog("Electronic trading history for document " & strDocumentNo, dgv, 700, 400)
        End Sub

        Private Shared Function NewTextBox(blnReadOnly As Boolean) As TextBox
            Return New TextBox With {.Multiline = True, .AcceptsReturn = True, .ScrollBars = ScrollBars.Vertical, .ReadOnly = blnReadOnly}
        End Function

        ' Shows ctl filling a dialog with OK and Cancel; True when closed with OK.
        Private Shared Function ShowDialog(strCaption As String, ctl As Control, intWidth As Integer, intHeight As Integer) As Boolean
            Using frm As New FenbeNix.Net.frmMasterDialog With {.Text = strCaption, .Size = New Size(intWidth, intHeight), .StartPosition = FormStartPosition.CenterParent}
                ctl.Dock = DockStyle.Fill
                frm.Controls.Add(ctl)
                ctl.BringToFront()
                Return frm.ShowDialog() = DialogResult.OK
            End Using
        End Function

    End Class

End Namespace
