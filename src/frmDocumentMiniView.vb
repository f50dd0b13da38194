' Shows a list of documents fetched through a caller-supplied SqlDataAdapter, and lists the items
' of whichever document is selected. The caller must set DatabaseLogon and DocumentListAsDA before
' the form loads, because Load fills the header list straight from that adapter. Selecting a row
' calls PopulateDocumentDetails, which loads that document's items and stores its number in
' mstrDocumentNumber. The print and history context-menu actions then use that stored number. The
' system, network-location and workflow settings, the report save location, the email address and
' the mail route are only handed on to the common print form.
Imports System.Data.SqlClient
Imports FenbeNix.Common
Imports FenbeNix.Net

Public Class frmDocumentMiniView
#Region "Class Wide Declarations"

    ' Class wide object variables
    Dim mdl As clsDatabaseLogon
    Dim mcPXSS As clsPXSystemSettings
    Dim mcPXNL As clsPXNetworkLocations
    Dim mcPXWF As clsPXWorkflowSettings
    ''' <summary>
    ''' Supplies the header rows; its query must return the columns that PopulateDocumentHeaders
    ''' reads by name, such as DOCUMENT_NO, REFERENCE and STATUS_NAME.
    ''' </summary>
    Dim mdaDocumentList As SqlDataAdapter

    ' Class wide variables
    Dim mstrDocumentNumber As String
    Dim mstrMySaveLocReports As String
    Dim mstrMyEmailAddress As String
    Dim mstrSendOutlookMailVia As String
    Dim mstrProgramModule As String
    Dim mstrDocumentType As String
    Dim mstrDeptLong As String
    Dim mstrDivLong As String
    Dim mDoc As clsDocument
    ''' <summary>
    ''' Holds the column sorted last, so that SortListView can work from the previous sort; it is
    ''' reset to Nothing each time the headers are reloaded.
    ''' </summary>
    Dim mchLastSortColumn As ColumnHeader
#End Region
#Region "Form Events"

    Private Sub frmDocumentMiniView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Prepare this form
        Dim MinFormSize As System.Drawing.Size
        'Prepare the form
        If TopBitsVisible = False Then
            ' When TopBitsVisible is False, the form loses 40 pixels of height, and its minimum
            ' size is lowered by the same amount so that the smaller height is allowed.
            MinFormSize.Width = Me.Width
            MinFormSize.Height = Me.Height - 40
            Me.MinimumSize = MinFormSize
            Me.Height = Me.Height - 40
        End If
        'Prepare document headers
        PopulateDocumentHeaders()
        'Try for user and departmental settings, because if the person leaving this program is not an admin
        'Then they will have been logged of by the Admin, and so no settings are available for labels
        Try
            ' If the global settings cannot be read, the labels fall back to plain "Department"
            ' and "Division".
            mstrDeptLong = clsFenbeNixCommonGlobals.gcSS.LongDepartment
            mstrDivLong = clsFenbeNixCommonGlobals.gcSS.LongDivision
        Catch ex As Exception
            mstrDeptLong = "Department"
            mstrDivLong = "Division"
        End Try
        ' Column 1 holds the REFERENCE sub-item; it stays hidden at zero width unless the user
        ' options give it a non-empty alias, which then becomes its heading. Any error reading the
        ' alias leaves it hidden.
        Me.lvwDocuments.Columns(1).Width = 0
        Try
            If clsFenbeNixCommonGlobals.gcUO.Ref1Alias <> "" Then
                Me.lvwDocuments.Columns(1).Width = 100
                Me.lvwDocuments.Columns(1).Text = clsFenbeNixCommonGlobals.gcUO.Ref1Alias
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmDocumentMiniView_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Deal with the formclosing event
    End Sub

    Private Sub scViewDocs_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles scViewDocs.SplitterMoved
        Me.Refresh()
    End Sub
#End Region
#Region "List View Controls"

    Private Sub lvwDocuments_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvwDocuments.ColumnClick
        'Sort the list view
        ssControls.SortListView(Me.lvwDocuments, e.Column, Me.lvwDocuments.Columns(e.Column), Me.mchLastSortColumn, False)
    End Sub

    Private Sub lvwDocuments_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwDocuments.SelectedIndexChanged
        'Deal with the selected index changed event
        PopulateDocumentDetails()
    End Sub
#End Region
#Region "Context Menu Clicks"

    Private Sub cmsDocumentsPrintDocument_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsDocumentsPrintDocument.Click
        ' Prints whichever document number was last stored, either from a row selection or from
        ' the DocumentNumber property.
        clsProForms.ShowCommonPrintForm(mdl, mcPXSS, mcPXNL, mcPXWF, mstrDocumentNumber, mstrMySaveLocReports, _
                                        mstrMyEmailAddress, mstrSendOutlookMailVia, False, False, 0, 0, Nothing)
    End Sub

    Private Sub cmsDocumentsViewHistory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsDocumentsViewHistory.Click
        'Show the document history
        Dim dt As DataTable = clsLogging.GetDocumenteHistory(mdl, mstrDocumentNumber, "B", False)
        ' A Nothing table means no history was returned, so the user gets a message instead of an
        ' empty history form.
        If dt Is Nothing Then
            MessageBox.Show("No history in Taltavel for this document.", mdl.AppAndVersion(3), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            clsCommonForms.ShoweTradingHistoryForm(mdl, mstrDocumentNumber, dt)
        End If
    End Sub
#End Region
#Region "General Routines"

    Private Sub PopulateDocumentHeaders()
        'Load the sales document headers
        Dim ds As New DataSet()
        Dim i As Integer
        Dim oRow As DataRow
        Dim strType As String
        'Remove any sort arrows
        ssControls.RemoveListViewSortIndicator(Me.lvwDocuments, mchLastSortColumn)
        Me.mchLastSortColumn = Nothing

        ' The adapter's select command runs here, and its result lands in table "Lookup", which is
        ' the only table read below as Tables(0).
        Me.mdaDocumentList.Fill(ds, "Lookup")
        ' The test passes at most 32768 rows: 32768 rows gives 32767, which is not greater, so
        ' they are shown, while 32769 rows shows the warning and leaves the list unfilled.
        If ds.Tables(0).Rows.Count - 1 > 32767 Then
            MessageBox.Show("Your search has found too may records to display them all!", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        For i = 0 To ds.Tables(0).Rows.Count - 1
            oRow = ds.Tables(0).Rows(i)
            ' Sub-items are added in column order: reference, title, status, invoice status,
            ' document date, delivery date, account and electronic tag. Each new row is reached as
            ' Items(i), so the list must be empty on entry.
            Me.lvwDocuments.Items.Add(oRow("DOCUMENT_NO"))
            Me.lvwDocuments.Items(i).SubItems.Add(oRow("REFERENCE").ToString())
            Me.lvwDocuments.Items(i).SubItems.Add(oRow("DOCUMENT_TITLE").ToString())
            ' Null statuses show as "Unknown" and "Uninvoiced", and null dates and text show as
            ' empty strings, so every row keeps the same number of sub-items.
            If oRow.IsNull("STATUS_NAME") Then
                Me.lvwDocuments.Items(i).SubItems.Add("Unknown")
            Else
                Me.lvwDocuments.Items(i).SubItems.Add(oRow("STATUS_NAME"))
            End If
            If oRow.IsNull("INV_STATUS_NAME") Then
                Me.lvwDocuments.Items(i).SubItems.Add("Uninvoiced")
            Else
                Me.lvwDocuments.Items(i).SubItems.Add(oRow("INV_STATUS_NAME"))
            End If
            Me.lvwDocuments.Items(i).SubItems.Add(Format(oRow("DOCUMENT_DATE"), "dd-MMM-yyyy"))
            If oRow.IsNull("DELIVERY_DATE") Then
                Me.lvwDocuments.Items(i).SubItems.Add("")
            Else
                Me.lvwDocuments.Items(i).SubItems.Add(Format(oRow("DELIVERY_DATE"), "dd-MMM-yyyy"))
            End If
            If oRow.IsNull("ACCOUNT_TITLE") Then
                Me.lvwDocuments.Items(i).SubItems.Add("")
            Else
                Me.lvwDocuments.Items(i).SubItems.Add(oRow("ACCOUNT_TITLE"))
            End If
            If oRow.IsNull("ELECTRONIC_DOC_TAG") Then
                Me.lvwDocuments.Items(i).SubItems.Add("")
            Else
                strType = oRow("ELECTRONIC_DOC_TAG")
                ' Three known tags get readable names, for example "INV" becomes "eInvoice"; any
                ' other tag is shown as stored.
                Select Case strType
                    Case "ORDACK"
                        strType = "eAcknowledgement"
                    Case "ASNACK"
                        strType = "ePOD"
                    Case "INV"
                        strType = "eInvoice"
                End Select
                Me.lvwDocuments.Items(i).SubItems.Add(strType)
            End If
        Next
        If ds.Tables(0).Rows.Count >= 1 Then
            ' Selecting the first row fires SelectedIndexChanged, so the item list is filled for
            ' that document without a separate call.
            Me.lvwDocuments.Items(0).Selected = True
            Me.lvwDocuments.Select()
        End If
    End Sub

    Private Sub RefreshDocumentHeaders()
        ' Clearing first is required, because PopulateDocumentHeaders addresses the rows it adds
        ' by index from zero.
        Me.lvwDocuments.Items.Clear()
        PopulateDocumentHeaders()
        'Try and highlight the current document number
        ssControls.SelectListViewItem(Me.lvwDocuments, mstrDocumentNumber, False, False, False)
    End Sub

    Private Sub PopulateDocumentDetails()
        Dim i As Short
        Dim strStatus As String
        strStatus = ""
        ' The item list is emptied before the guards, so it shows nothing when no header row is
        ' selected.
        Me.lvwDocumentItems.Items.Clear()
        If Me.lvwDocuments.SelectedIndices.Count = 0 Then Exit Sub
        If Me.lvwDocuments.SelectedIndices(0) < 0 Then Exit Sub
        'Make a note of the document number
        mstrDocumentNumber = Me.lvwDocuments.SelectedItems(0).Text
        'Retrieve the document items
        mDoc = New clsDocument(Nothing, "")
        mDoc.DatabaseLogon = mdl
        mDoc.DocumentNumber = mstrDocumentNumber
        mDoc.LoadFromDatabase(False, "")
        mDoc.LoadItemsFromDatabase(True, False, False)
        ' i tracks the index of the row just added, because items are added to an empty list in
        ' the same order as DocumentItems.
        i = 0
        For Each oItem As clsDocItem In mDoc.DocumentItems
            Me.lvwDocumentItems.Items.Add(oItem.ItemID)
            Me.lvwDocumentItems.Items(i).SubItems.Add(oItem.Description)
            Me.lvwDocumentItems.Items(i).SubItems.Add(oItem.StatusName)
            Me.lvwDocumentItems.Items(i).SubItems.Add(oItem.InvStatusName)
            Me.lvwDocumentItems.Items(i).SubItems.Add(Format(oItem.Price, "0.00"))
            Me.lvwDocumentItems.Items(i).SubItems.Add(Format(oItem.Quantity, "0.0"))
            Me.lvwDocumentItems.Items(i).SubItems.Add(oItem.UoMSymbol)
            Me.lvwDocumentItems.Items(i).SubItems.Add(Format(oItem.HomeNetValue, "0.00"))
            ' DateTime.MinValue marks an item with no delivery date, which is shown as a blank
            ' cell.
            If oItem.DeliveryDate <> System.DateTime.MinValue Then
                Me.lvwDocumentItems.Items(i).SubItems.Add(Format(oItem.DeliveryDate, "dd-MMM-yyyy"))
            Else
                Me.lvwDocumentItems.Items(i).SubItems.Add("")
            End If
            i += 1
        Next
    End Sub
#End Region
#Region "GET properties"

    Public Property DatabaseLogon() As clsDatabaseLogon
        Get
            Return mdl
        End Get
        Set(ByVal value As clsDatabaseLogon)
            mdl = value
        End Set
    End Property
   
    Public WriteOnly Property PXSS() As clsPXSystemSettings
        Set(ByVal Value As clsPXSystemSettings)
            mcPXSS = Value
        End Set
    End Property

    Public WriteOnly Property PXNL() As clsPXNetworkLocations
        Set(ByVal Value As clsPXNetworkLocations)
            mcPXNL = Value
        End Set
    End Property

    Public WriteOnly Property PXWF() As clsPXWorkflowSettings
        Set(ByVal Value As clsPXWorkflowSettings)
            mcPXWF = Value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before the form loads; its fill runs once during Load and again on each header
    ''' refresh.
    ''' </summary>
    Public Property DocumentListAsDA() As SqlDataAdapter
        Get
            Return mdaDocumentList
        End Get
        Set(ByVal Value As SqlDataAdapter)
            mdaDocumentList = Value
        End Set
    End Property

    Public Property ProgramModule() As String
        Get
            Return mstrProgramModule
        End Get
        Set(ByVal value As String)
            mstrProgramModule = value
        End Set
    End Property

    Public Property DocumentType() As String
        Get
            Return mstrDocumentType
        End Get
        Set(ByVal value As String)
            mstrDocumentType = value
        End Set
    End Property

    ''' <summary>
    ''' A value set here is used by print and history until a row selection replaces it with the
    ''' selected document's number.
    ''' </summary>
    Public Property DocumentNumber() As String
        Get
            Return mstrDocumentNumber
        End Get
        Set(ByVal Value As String)
            mstrDocumentNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' Passed unchanged to the common print form, along with MyEmailAddress and SendOutlookMailVia.
    ''' </summary>
    Property MySaveLocReports() As String
        Get
            Return mstrMySaveLocReports
        End Get
        Set(ByVal Value As String)
            mstrMySaveLocReports = Value
        End Set
    End Property
    Property MyEmailAddress() As String
        Get
            Return mstrMyEmailAddress
        End Get
        Set(ByVal Value As String)
            mstrMyEmailAddress = Value
        End Set
    End Property
    Property SendOutlookMailVia() As String
        Get
            Return mstrSendOutlookMailVia
        End Get
        Set(ByVal Value As String)
            mstrSendOutlookMailVia = Value
        End Set
    End Property
#End Region
End Class
