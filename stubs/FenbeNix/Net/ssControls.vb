' Stand-in for the control helpers of the maker's FenbeNix.Net library (not available here):
' combo boxes, list views, text boxes and grid cells.
Namespace FenbeNix.Net

    Public Module ssControls

        Public Sub PopulateNumberCombo(cbo As ComboBox, intFrom As Integer, intTo As Integer)
            cbo.Items.Clear()
            For intNumber As Integer = intFrom To intTo
                cbo.Items.Add(intNumber.ToString())
            Next
        End Sub

        ' Selects the item shown as strText; nothing changes when there is none.
        Public Sub SetComboText(cbo As ComboBox, strText As String, blnUnused1 As Boolean, blnUnused2 As Boolean,
                                blnUnused3 As Boolean, blnUnused4 As Boolean, strUnused As String)
            Dim intIndex As Integer = cbo.FindStringExact(strText)
            If intIndex >= 0 Then cbo.SelectedIndex = intIndex
        End Sub

        Public Sub SetComboTextSimple(cbo As ComboBox, strText As String)
            SetComboText(cbo, strText, False, False, False, False, "")
        End Sub

        ' Selects the first bound row whose column intColumn holds strValue; nothing changes when
        ' there is none.
        Public Sub SetComboValueFromColumn(cbo As ComboBox, intColumn As Integer, strValue As String, blnUnused As Boolean)
            For intIndex As Integer = 0 To cbo.Items.Count - 1
                Dim drv As DataRowView = TryCast(cbo.Items(intIndex), DataRowView)
                If drv IsNot Nothing AndAlso Convert.ToString(drv(intColumn)) = strValue Then
                    cbo.SelectedIndex = intIndex
                    Exit Sub
                End If
            Next
        End Sub

        ' Sorts on the clicked column, ascending, or descending when it is clicked again; the
        ' header shows the direction.
        Public Sub SortListView(lvw As ListView, intColumn As Integer, chClicked As ColumnHeader, ByRef chLast As ColumnHeader, blnUnused As Boolean)
            Dim blnDescending As Boolean = chLast Is chClicked AndAlso chClicked.Text.EndsWith(" ▲")
            RemoveListViewSortIndicator(lvw, chLast)
            chClicked.Text &= If(blnDescending, " ▼", " ▲")
            lvw.ListViewItemSorter = New clsListViewSorter With {.Column = intColumn, .Descending = blnDescending}
            lvw.Sort()
            chLast = chClicked
        End Sub

        ' Takes the direction off the header and stops sorting, as before a refill.
        Public Sub RemoveListViewSortIndicator(lvw As ListView, ch As ColumnHeader)
            If ch IsNot Nothing Then ch.Text = ch.Text.Replace(" ▲", "").Replace(" ▼", "")
            lvw.ListViewItemSorter = Nothing
        End Sub

        Public Sub SelectListViewItem(lvw As ListView, strText As String, blnUnused1 As Boolean, blnUnused2 As Boolean, blnUnused3 As Boolean)
            SelectListViewSubItem(lvw, 0, strText)
        End Sub

        ' Selects the items whose column shCol reads strText, and shows the first.
        Public Sub SelectListViewSubItem(lvw As ListView, shCol As Short, strText As String)
            For Each lvi As ListViewItem In lvw.Items
                lvi.Selected = lvi.SubItems.Count > shCol AndAlso lvi.SubItems(shCol).Text = strText
            Next
            If lvw.SelectedItems.Count > 0 Then lvw.SelectedItems(0).EnsureVisible()
        End Sub

        Public Sub SelectTextBoxContents(txt As TextBox, strUnused As String)
            txt.SelectAll()
        End Sub

        Public Function GetValueFromCellAsString(cell As DataGridViewCell) As String
            Return Convert.ToString(cell.Value)
        End Function

        Public Function GetValueFromCellAsBoolean(cell As DataGridViewCell) As Boolean
            Dim blnValue As Boolean
            Return Boolean.TryParse(Convert.ToString(cell.Value), blnValue) AndAlso blnValue
        End Function

        ' Numbers and dates compare by value, other text alphabetically.
        Private Class clsListViewSorter
            Implements Collections.IComparer

            Public Column As Integer
            Public Descending As Boolean

            Public Function Compare(x As Object, y As Object) As Integer Implements Collections.IComparer.Compare
                Dim strX As String = CellText(x), strY As String = CellText(y)
                Dim intResult As Integer
                If IsNumeric(strX) AndAlso IsNumeric(strY) Then
                    intResult = CDbl(strX).CompareTo(CDbl(strY))
                ElseIf IsDate(strX) AndAlso IsDate(strY) Then
                    intResult = CDate(strX).CompareTo(CDate(strY))
                Else
                    intResult = String.Compare(strX, strY, True)
                End If
                Return If(Descending, -intResult, intResult)
            End Function

            Private Function CellText(objItem As Object) As String
                Dim lvi As ListViewItem = DirectCast(objItem, ListViewItem)
                Return If(lvi.SubItems.Count > Column, lvi.SubItems(Column).Text, "")
            End Function
        End Class

    End Module

End Namespace
