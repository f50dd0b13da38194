<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucProPrintOptions
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rbOtherUDO = New System.Windows.Forms.RadioButton()
        Me.rbText = New System.Windows.Forms.RadioButton()
        Me.lblPrintVia = New System.Windows.Forms.Label()
        Me.cboSortBy = New System.Windows.Forms.ComboBox()
        Me.lblSortBy = New System.Windows.Forms.Label()
        Me.udSummariseRef = New System.Windows.Forms.NumericUpDown()
        Me.lblSummariseRef = New System.Windows.Forms.Label()
        Me.rbWord = New System.Windows.Forms.RadioButton()
        Me.rbExcel = New System.Windows.Forms.RadioButton()
        Me.lblPrintType = New System.Windows.Forms.Label()
        Me.cboPrintType = New System.Windows.Forms.ComboBox()
        Me.rbReport = New System.Windows.Forms.RadioButton()
        Me.gbOutput = New System.Windows.Forms.GroupBox()
        Me.rbEmail = New System.Windows.Forms.RadioButton()
        Me.rbPrint = New System.Windows.Forms.RadioButton()
        Me.rbPreview = New System.Windows.Forms.RadioButton()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.lblCopies = New System.Windows.Forms.Label()
        Me.udCopies = New System.Windows.Forms.NumericUpDown()
        Me.chkPDF = New System.Windows.Forms.CheckBox()
        CType(Me.udSummariseRef, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbOutput.SuspendLayout()
        CType(Me.udCopies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rbOtherUDO
        '
        Me.rbOtherUDO.AutoSize = True
        Me.rbOtherUDO.Location = New System.Drawing.Point(340, 4)
        Me.rbOtherUDO.Name = "rbOtherUDO"
        Me.rbOtherUDO.Size = New System.Drawing.Size(92, 17)
        Me.rbOtherUDO.TabIndex = 4
        Me.rbOtherUDO.TabStop = True
        Me.rbOtherUDO.Text = "XML or HTML"
        Me.rbOtherUDO.UseVisualStyleBackColor = True
        '
        'rbText
        '
        Me.rbText.AutoSize = True
        Me.rbText.Location = New System.Drawing.Point(201, 4)
        Me.rbText.Name = "rbText"
        Me.rbText.Size = New System.Drawing.Size(46, 17)
        Me.rbText.TabIndex = 2
        Me.rbText.TabStop = True
        Me.rbText.Text = "Text"
        Me.rbText.UseVisualStyleBackColor = True
        '
        'lblPrintVia
        '
        Me.lblPrintVia.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.lblPrintVia.AutoSize = True
        Me.lblPrintVia.Location = New System.Drawing.Point(6, 6)
        Me.lblPrintVia.Name = "lblPrintVia"
        Me.lblPrintVia.Size = New System.Drawing.Size(45, 13)
        Me.lblPrintVia.TabIndex = 30
        Me.lblPrintVia.Text = "Print via"
        '
        'cboSortBy
        '
        Me.cboSortBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSortBy.FormattingEnabled = True
        Me.cboSortBy.Location = New System.Drawing.Point(93, 52)
        Me.cboSortBy.Name = "cboSortBy"
        Me.cboSortBy.Size = New System.Drawing.Size(112, 21)
        Me.cboSortBy.TabIndex = 7
        '
        'lblSortBy
        '
        Me.lblSortBy.AutoSize = True
        Me.lblSortBy.Location = New System.Drawing.Point(6, 55)
        Me.lblSortBy.Name = "lblSortBy"
        Me.lblSortBy.Size = New System.Drawing.Size(67, 13)
        Me.lblSortBy.TabIndex = 28
        Me.lblSortBy.Text = "Sort items by"
        '
        'udSummariseRef
        '
        Me.udSummariseRef.Location = New System.Drawing.Point(229, 79)
        Me.udSummariseRef.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.udSummariseRef.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udSummariseRef.Name = "udSummariseRef"
        Me.udSummariseRef.Size = New System.Drawing.Size(36, 20)
        Me.udSummariseRef.TabIndex = 9
        Me.udSummariseRef.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblSummariseRef
        '
        Me.lblSummariseRef.AutoSize = True
        Me.lblSummariseRef.Location = New System.Drawing.Point(6, 81)
        Me.lblSummariseRef.Name = "lblSummariseRef"
        Me.lblSummariseRef.Size = New System.Drawing.Size(217, 13)
        Me.lblSummariseRef.TabIndex = 8
        Me.lblSummariseRef.Text = "Summarise items if this item reference ticked:"
        '
        'rbWord
        '
        Me.rbWord.AutoSize = True
        Me.rbWord.Location = New System.Drawing.Point(253, 4)
        Me.rbWord.Name = "rbWord"
        Me.rbWord.Size = New System.Drawing.Size(81, 17)
        Me.rbWord.TabIndex = 3
        Me.rbWord.TabStop = True
        Me.rbWord.Text = "Word (RTF)"
        Me.rbWord.UseVisualStyleBackColor = True
        '
        'rbExcel
        '
        Me.rbExcel.AutoSize = True
        Me.rbExcel.Location = New System.Drawing.Point(57, 4)
        Me.rbExcel.Name = "rbExcel"
        Me.rbExcel.Size = New System.Drawing.Size(51, 17)
        Me.rbExcel.TabIndex = 0
        Me.rbExcel.TabStop = True
        Me.rbExcel.Text = "Excel"
        Me.rbExcel.UseVisualStyleBackColor = True
        '
        'lblPrintType
        '
        Me.lblPrintType.AutoSize = True
        Me.lblPrintType.Location = New System.Drawing.Point(6, 29)
        Me.lblPrintType.Name = "lblPrintType"
        Me.lblPrintType.Size = New System.Drawing.Size(72, 13)
        Me.lblPrintType.TabIndex = 23
        Me.lblPrintType.Text = "Use print type"
        '
        'cboPrintType
        '
        Me.cboPrintType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrintType.FormattingEnabled = True
        Me.cboPrintType.Location = New System.Drawing.Point(93, 26)
        Me.cboPrintType.Name = "cboPrintType"
        Me.cboPrintType.Size = New System.Drawing.Size(154, 21)
        Me.cboPrintType.TabIndex = 5
        '
        'rbReport
        '
        Me.rbReport.AutoSize = True
        Me.rbReport.Location = New System.Drawing.Point(114, 4)
        Me.rbReport.Name = "rbReport"
        Me.rbReport.Size = New System.Drawing.Size(83, 17)
        Me.rbReport.TabIndex = 1
        Me.rbReport.TabStop = True
        Me.rbReport.Text = "Report/PDF"
        Me.rbReport.UseVisualStyleBackColor = True
        '
        'gbOutput
        '
        Me.gbOutput.Controls.Add(Me.rbEmail)
        Me.gbOutput.Controls.Add(Me.rbPrint)
        Me.gbOutput.Controls.Add(Me.rbPreview)
        Me.gbOutput.Location = New System.Drawing.Point(301, 23)
        Me.gbOutput.Name = "gbOutput"
        Me.gbOutput.Size = New System.Drawing.Size(131, 78)
        Me.gbOutput.TabIndex = 10
        Me.gbOutput.TabStop = False
        Me.gbOutput.Text = "Output"
        '
        'rbEmail
        '
        Me.rbEmail.AutoSize = True
        Me.rbEmail.Location = New System.Drawing.Point(18, 56)
        Me.rbEmail.Name = "rbEmail"
        Me.rbEmail.Size = New System.Drawing.Size(71, 17)
        Me.rbEmail.TabIndex = 2
        Me.rbEmail.TabStop = True
        Me.rbEmail.Text = "Just email"
        Me.rbEmail.UseVisualStyleBackColor = True
        '
        'rbPrint
        '
        Me.rbPrint.AutoSize = True
        Me.rbPrint.Location = New System.Drawing.Point(18, 36)
        Me.rbPrint.Name = "rbPrint"
        Me.rbPrint.Size = New System.Drawing.Size(83, 17)
        Me.rbPrint.TabIndex = 1
        Me.rbPrint.TabStop = True
        Me.rbPrint.Text = "Save && Print"
        Me.rbPrint.UseVisualStyleBackColor = True
        '
        'rbPreview
        '
        Me.rbPreview.AutoSize = True
        Me.rbPreview.Location = New System.Drawing.Point(18, 16)
        Me.rbPreview.Name = "rbPreview"
        Me.rbPreview.Size = New System.Drawing.Size(100, 17)
        Me.rbPreview.TabIndex = 0
        Me.rbPreview.TabStop = True
        Me.rbPreview.Text = "Save && Preview"
        Me.rbPreview.UseVisualStyleBackColor = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'lblCopies
        '
        Me.lblCopies.AutoSize = True
        Me.lblCopies.Location = New System.Drawing.Point(211, 55)
        Me.lblCopies.Name = "lblCopies"
        Me.lblCopies.Size = New System.Drawing.Size(42, 13)
        Me.lblCopies.TabIndex = 32
        Me.lblCopies.Text = "Copies:"
        '
        'udCopies
        '
        Me.udCopies.Location = New System.Drawing.Point(259, 53)
        Me.udCopies.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.udCopies.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udCopies.Name = "udCopies"
        Me.udCopies.Size = New System.Drawing.Size(36, 20)
        Me.udCopies.TabIndex = 8
        Me.udCopies.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkPDF
        '
        Me.chkPDF.AutoSize = True
        Me.chkPDF.Location = New System.Drawing.Point(253, 28)
        Me.chkPDF.Name = "chkPDF"
        Me.chkPDF.Size = New System.Drawing.Size(47, 17)
        Me.chkPDF.TabIndex = 6
        Me.chkPDF.Text = "PDF"
        Me.chkPDF.UseVisualStyleBackColor = True
        '
        'ucPrintOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkPDF)
        Me.Controls.Add(Me.udCopies)
        Me.Controls.Add(Me.lblCopies)
        Me.Controls.Add(Me.gbOutput)
        Me.Controls.Add(Me.rbReport)
        Me.Controls.Add(Me.rbOtherUDO)
        Me.Controls.Add(Me.rbText)
        Me.Controls.Add(Me.lblPrintVia)
        Me.Controls.Add(Me.cboSortBy)
        Me.Controls.Add(Me.lblSortBy)
        Me.Controls.Add(Me.udSummariseRef)
        Me.Controls.Add(Me.lblSummariseRef)
        Me.Controls.Add(Me.rbWord)
        Me.Controls.Add(Me.rbExcel)
        Me.Controls.Add(Me.lblPrintType)
        Me.Controls.Add(Me.cboPrintType)
        Me.Name = "ucPrintOptions"
        Me.Size = New System.Drawing.Size(436, 104)
        CType(Me.udSummariseRef, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbOutput.ResumeLayout(False)
        Me.gbOutput.PerformLayout()
        CType(Me.udCopies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rbOtherUDO As System.Windows.Forms.RadioButton
    Friend WithEvents rbText As System.Windows.Forms.RadioButton
    Friend WithEvents lblPrintVia As System.Windows.Forms.Label
    Friend WithEvents cboSortBy As System.Windows.Forms.ComboBox
    Friend WithEvents lblSortBy As System.Windows.Forms.Label
    Friend WithEvents udSummariseRef As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSummariseRef As System.Windows.Forms.Label
    Friend WithEvents rbWord As System.Windows.Forms.RadioButton
    Friend WithEvents rbExcel As System.Windows.Forms.RadioButton
    Friend WithEvents lblPrintType As System.Windows.Forms.Label
    Friend WithEvents cboPrintType As System.Windows.Forms.ComboBox
    Friend WithEvents rbReport As System.Windows.Forms.RadioButton
    Friend WithEvents gbOutput As System.Windows.Forms.GroupBox
    Friend WithEvents rbPrint As System.Windows.Forms.RadioButton
    Friend WithEvents rbPreview As System.Windows.Forms.RadioButton
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents lblCopies As System.Windows.Forms.Label
    Friend WithEvents udCopies As System.Windows.Forms.NumericUpDown
    Friend WithEvents rbEmail As System.Windows.Forms.RadioButton
    Friend WithEvents chkPDF As System.Windows.Forms.CheckBox

End Class
