<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocumentMiniView
    Inherits FenbeNix.Net.frmMasterWorkForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocumentMiniView))
        Me.scViewDocs = New System.Windows.Forms.SplitContainer()
        Me.lvwDocuments = New System.Windows.Forms.ListView()
        Me.colHeaderDocNumber = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colHeaderRef1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colHeaderDocType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colHeaderDocStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colHeaderInvStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colHeaderDocDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colHeaderDelDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colHeaderAccountName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colHeadereDocTag = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmsDocuments = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsDocumentsPrintDocument = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsDocumentsViewHistory = New System.Windows.Forms.ToolStripMenuItem()
        Me.lvwDocumentItems = New System.Windows.Forms.ListView()
        Me.colItemID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colItemDesc = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colItemStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colItemInvStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colItemPrice = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colItemQty = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colItemUoM = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colItemNet = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colItemDelyDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        CType(Me.scViewDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scViewDocs.Panel1.SuspendLayout()
        Me.scViewDocs.Panel2.SuspendLayout()
        Me.scViewDocs.SuspendLayout()
        Me.cmsDocuments.SuspendLayout()
        Me.SuspendLayout()
        '
        'scViewDocs
        '
        Me.scViewDocs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.scViewDocs.Location = New System.Drawing.Point(6, 6)
        Me.scViewDocs.Name = "scViewDocs"
        Me.scViewDocs.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scViewDocs.Panel1
        '
        Me.scViewDocs.Panel1.Controls.Add(Me.lvwDocuments)
        Me.scViewDocs.Panel1MinSize = 100
        '
        'scViewDocs.Panel2
        '
        Me.scViewDocs.Panel2.Controls.Add(Me.lvwDocumentItems)
        Me.scViewDocs.Panel2MinSize = 100
        Me.scViewDocs.Size = New System.Drawing.Size(1185, 556)
        Me.scViewDocs.SplitterDistance = 293
        Me.scViewDocs.TabIndex = 29
        '
        'lvwDocuments
        '
        Me.lvwDocuments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwDocuments.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colHeaderDocNumber, Me.colHeaderRef1, Me.colHeaderDocType, Me.colHeaderDocStatus, Me.colHeaderInvStatus, Me.colHeaderDocDate, Me.colHeaderDelDate, Me.colHeaderAccountName, Me.colHeadereDocTag})
        Me.lvwDocuments.ContextMenuStrip = Me.cmsDocuments
        Me.lvwDocuments.FullRowSelect = True
        Me.lvwDocuments.Location = New System.Drawing.Point(3, 3)
        Me.lvwDocuments.MultiSelect = False
        Me.lvwDocuments.Name = "lvwDocuments"
        Me.lvwDocuments.Size = New System.Drawing.Size(1179, 287)
        Me.lvwDocuments.TabIndex = 27
        Me.lvwDocuments.UseCompatibleStateImageBehavior = False
        Me.lvwDocuments.View = System.Windows.Forms.View.Details
        '
        'colHeaderDocNumber
        '
        Me.colHeaderDocNumber.Text = "Document Number"
        Me.colHeaderDocNumber.Width = 120
        '
        'colHeaderRef1
        '
        Me.colHeaderRef1.Text = "Reference 1"
        Me.colHeaderRef1.Width = 100
        '
        'colHeaderDocType
        '
        Me.colHeaderDocType.Text = "Document Type"
        Me.colHeaderDocType.Width = 150
        '
        'colHeaderDocStatus
        '
        Me.colHeaderDocStatus.Text = "Document Status"
        Me.colHeaderDocStatus.Width = 100
        '
        'colHeaderInvStatus
        '
        Me.colHeaderInvStatus.Text = "Invoice Status"
        Me.colHeaderInvStatus.Width = 100
        '
        'colHeaderDocDate
        '
        Me.colHeaderDocDate.Text = "Document Date"
        Me.colHeaderDocDate.Width = 100
        '
        'colHeaderDelDate
        '
        Me.colHeaderDelDate.Text = "Delivery Date"
        Me.colHeaderDelDate.Width = 100
        '
        'colHeaderAccountName
        '
        Me.colHeaderAccountName.Text = "Account Name"
        Me.colHeaderAccountName.Width = 250
        '
        'colHeadereDocTag
        '
        Me.colHeadereDocTag.Text = "e-Doc Tag"
        Me.colHeadereDocTag.Width = 150
        '
        'cmsDocuments
        '
        Me.cmsDocuments.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsDocumentsPrintDocument, Me.cmsDocumentsViewHistory})
        Me.cmsDocuments.Name = "cmsDocuments"
        Me.cmsDocuments.Size = New System.Drawing.Size(224, 48)
        '
        'cmsDocumentsPrintDocument
        '
        Me.cmsDocumentsPrintDocument.Image = My.Resources.Resources.printer216
        Me.cmsDocumentsPrintDocument.Name = "cmsDocumentsPrintDocument"
        Me.cmsDocumentsPrintDocument.Size = New System.Drawing.Size(223, 22)
        Me.cmsDocumentsPrintDocument.Text = "Print document"
        '
        'cmsDocumentsViewHistory
        '
        Me.cmsDocumentsViewHistory.Image = My.Resources.Resources.document_time16
        Me.cmsDocumentsViewHistory.Name = "cmsDocumentsViewHistory"
        Me.cmsDocumentsViewHistory.Size = New System.Drawing.Size(223, 22)
        Me.cmsDocumentsViewHistory.Text = "Electronic document history"
        '
        'lvwDocumentItems
        '
        Me.lvwDocumentItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwDocumentItems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colItemID, Me.colItemDesc, Me.colItemStatus, Me.colItemInvStatus, Me.colItemPrice, Me.colItemQty, Me.colItemUoM, Me.colItemNet, Me.colItemDelyDate})
        Me.lvwDocumentItems.FullRowSelect = True
        Me.lvwDocumentItems.Location = New System.Drawing.Point(4, 3)
        Me.lvwDocumentItems.MultiSelect = False
        Me.lvwDocumentItems.Name = "lvwDocumentItems"
        Me.lvwDocumentItems.Size = New System.Drawing.Size(1166, 253)
        Me.lvwDocumentItems.TabIndex = 1
        Me.lvwDocumentItems.UseCompatibleStateImageBehavior = False
        Me.lvwDocumentItems.View = System.Windows.Forms.View.Details
        '
        'colItemID
        '
        Me.colItemID.Text = "Item ID"
        Me.colItemID.Width = 100
        '
        'colItemDesc
        '
        Me.colItemDesc.Text = "Description"
        Me.colItemDesc.Width = 370
        '
        'colItemStatus
        '
        Me.colItemStatus.Text = "Item Status"
        Me.colItemStatus.Width = 100
        '
        'colItemInvStatus
        '
        Me.colItemInvStatus.Text = "Invoice Status"
        Me.colItemInvStatus.Width = 100
        '
        'colItemPrice
        '
        Me.colItemPrice.Text = "Price"
        Me.colItemPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colItemQty
        '
        Me.colItemQty.Text = "Quantiity"
        Me.colItemQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colItemUoM
        '
        Me.colItemUoM.Text = "UoM"
        Me.colItemUoM.Width = 46
        '
        'colItemNet
        '
        Me.colItemNet.Text = "Net Value"
        Me.colItemNet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colItemNet.Width = 71
        '
        'colItemDelyDate
        '
        Me.colItemDelyDate.Text = "Delivery Date"
        Me.colItemDelyDate.Width = 82
        '
        'frmDocumentMiniView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1198, 616)
        Me.Controls.Add(Me.scViewDocs)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDocumentMiniView"
        Me.Text = ""
        Me.WebHelpURL = ""
        Me.Controls.SetChildIndex(Me.scViewDocs, 0)
        Me.scViewDocs.Panel1.ResumeLayout(False)
        Me.scViewDocs.Panel2.ResumeLayout(False)
        CType(Me.scViewDocs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scViewDocs.ResumeLayout(False)
        Me.cmsDocuments.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents scViewDocs As System.Windows.Forms.SplitContainer
    Friend WithEvents lvwDocuments As System.Windows.Forms.ListView
    Friend WithEvents colHeaderDocNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents colHeaderDocType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colHeaderDocStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents colHeaderInvStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents colHeaderDocDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colHeaderDelDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colHeaderAccountName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colHeaderRef1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwDocumentItems As System.Windows.Forms.ListView
    Friend WithEvents colItemID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colItemDesc As System.Windows.Forms.ColumnHeader
    Friend WithEvents colItemStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents colItemInvStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents colItemPrice As System.Windows.Forms.ColumnHeader
    Friend WithEvents colItemQty As System.Windows.Forms.ColumnHeader
    Friend WithEvents colItemUoM As System.Windows.Forms.ColumnHeader
    Friend WithEvents colItemNet As System.Windows.Forms.ColumnHeader
    Friend WithEvents colItemDelyDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colHeadereDocTag As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmsDocuments As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsDocumentsPrintDocument As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsDocumentsViewHistory As System.Windows.Forms.ToolStripMenuItem
End Class
