Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProPrint
    Inherits FenbeNix.Net.frmMasterDialog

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProPrint))
        Me.gbPrintOptions = New System.Windows.Forms.GroupBox
        Me.UcPrintOptions1 = New ucProPrintOptions
        Me.gbEmailOptions = New System.Windows.Forms.GroupBox
        Me.rbEmailTaltavel = New System.Windows.Forms.RadioButton
        Me.rbEmailNone = New System.Windows.Forms.RadioButton
        Me.txtEmailManual = New System.Windows.Forms.TextBox
        Me.rbEmailManual = New System.Windows.Forms.RadioButton
        Me.rbEmailFinSys = New System.Windows.Forms.RadioButton
        Me.chkUseOutlook = New System.Windows.Forms.CheckBox
        Me.chkHold = New System.Windows.Forms.CheckBox
        Me.gbPrintOptions.SuspendLayout()
        Me.gbEmailOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbPrintOptions
        '
        Me.gbPrintOptions.Controls.Add(Me.UcPrintOptions1)
        Me.gbPrintOptions.Location = New System.Drawing.Point(12, 55)
        Me.gbPrintOptions.Name = "gbPrintOptions"
        Me.gbPrintOptions.Size = New System.Drawing.Size(449, 126)
        Me.gbPrintOptions.TabIndex = 0
        Me.gbPrintOptions.TabStop = False
        Me.gbPrintOptions.Text = "Print Options"
        '
        'UcPrintOptions1
        '
        Me.UcPrintOptions1.AuthStatus = Nothing
        Me.UcPrintOptions1.BulkMode = False
        Me.UcPrintOptions1.CurrencyPrints = Nothing
        Me.UcPrintOptions1.DocumentNo = Nothing
        Me.UcPrintOptions1.DocumentType = Nothing
        Me.UcPrintOptions1.Extension = Nothing
        Me.UcPrintOptions1.IsSecondControl = False
        Me.UcPrintOptions1.Location = New System.Drawing.Point(6, 18)
        Me.UcPrintOptions1.Name = "UcPrintOptions1"
        Me.UcPrintOptions1.OutputFile = Nothing
        Me.UcPrintOptions1.PrintViaMethod = Nothing
        Me.UcPrintOptions1.RequirementMode = False
        Me.UcPrintOptions1.ShowOptionToPreview = False
        Me.UcPrintOptions1.Size = New System.Drawing.Size(437, 106)
        Me.UcPrintOptions1.TabIndex = 0
        '
        'gbEmailOptions
        '
        Me.gbEmailOptions.Controls.Add(Me.chkHold)
        Me.gbEmailOptions.Controls.Add(Me.chkUseOutlook)
        Me.gbEmailOptions.Controls.Add(Me.rbEmailTaltavel)
        Me.gbEmailOptions.Controls.Add(Me.rbEmailNone)
        Me.gbEmailOptions.Controls.Add(Me.txtEmailManual)
        Me.gbEmailOptions.Controls.Add(Me.rbEmailManual)
        Me.gbEmailOptions.Controls.Add(Me.rbEmailFinSys)
        Me.gbEmailOptions.Location = New System.Drawing.Point(12, 185)
        Me.gbEmailOptions.Name = "gbEmailOptions"
        Me.gbEmailOptions.Size = New System.Drawing.Size(450, 117)
        Me.gbEmailOptions.TabIndex = 1
        Me.gbEmailOptions.TabStop = False
        Me.gbEmailOptions.Text = "Email Options"
        '
        'rbEmailTaltavel
        '
        Me.rbEmailTaltavel.AutoSize = True
        Me.rbEmailTaltavel.Location = New System.Drawing.Point(103, 41)
        Me.rbEmailTaltavel.Name = "rbEmailTaltavel"
        Me.rbEmailTaltavel.Size = New System.Drawing.Size(118, 17)
        Me.rbEmailTaltavel.TabIndex = 2
        Me.rbEmailTaltavel.TabStop = True
        Me.rbEmailTaltavel.Text = "Email from account:"
        Me.rbEmailTaltavel.UseVisualStyleBackColor = True
        '
        'rbEmailNone
        '
        Me.rbEmailNone.AutoSize = True
        Me.rbEmailNone.Location = New System.Drawing.Point(15, 18)
        Me.rbEmailNone.Name = "rbEmailNone"
        Me.rbEmailNone.Size = New System.Drawing.Size(78, 17)
        Me.rbEmailNone.TabIndex = 0
        Me.rbEmailNone.TabStop = True
        Me.rbEmailNone.Text = "Don't Email"
        Me.rbEmailNone.UseVisualStyleBackColor = True
        '
        'txtEmailManual
        '
        Me.txtEmailManual.Location = New System.Drawing.Point(146, 61)
        Me.txtEmailManual.Name = "txtEmailManual"
        Me.txtEmailManual.Size = New System.Drawing.Size(294, 20)
        Me.txtEmailManual.TabIndex = 4
        '
        'rbEmailManual
        '
        Me.rbEmailManual.AutoSize = True
        Me.rbEmailManual.Location = New System.Drawing.Point(15, 62)
        Me.rbEmailManual.Name = "rbEmailManual"
        Me.rbEmailManual.Size = New System.Drawing.Size(124, 17)
        Me.rbEmailManual.TabIndex = 3
        Me.rbEmailManual.TabStop = True
        Me.rbEmailManual.Text = "Email to this address:"
        Me.rbEmailManual.UseVisualStyleBackColor = True
        '
        'rbEmailFinSys
        '
        Me.rbEmailFinSys.AutoSize = True
        Me.rbEmailFinSys.Location = New System.Drawing.Point(103, 18)
        Me.rbEmailFinSys.Name = "rbEmailFinSys"
        Me.rbEmailFinSys.Size = New System.Drawing.Size(118, 17)
        Me.rbEmailFinSys.TabIndex = 1
        Me.rbEmailFinSys.TabStop = True
        Me.rbEmailFinSys.Text = "Email from account:"
        Me.rbEmailFinSys.UseVisualStyleBackColor = True
        '
        'chkUseOutlook
        '
        Me.chkUseOutlook.AutoSize = True
        Me.chkUseOutlook.Location = New System.Drawing.Point(15, 88)
        Me.chkUseOutlook.Name = "chkUseOutlook"
        Me.chkUseOutlook.Size = New System.Drawing.Size(119, 17)
        Me.chkUseOutlook.TabIndex = 5
        Me.chkUseOutlook.Text = "Email using Outlook"
        Me.chkUseOutlook.UseVisualStyleBackColor = True
        '
        'chkHold
        '
        Me.chkHold.AutoSize = True
        Me.chkHold.Location = New System.Drawing.Point(146, 88)
        Me.chkHold.Name = "chkHold"
        Me.chkHold.Size = New System.Drawing.Size(162, 17)
        Me.chkHold.TabIndex = 6
        Me.chkHold.Text = "Hold message in drafts folder"
        Me.chkHold.UseVisualStyleBackColor = True
        '
        'frmPrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(474, 368)
        Me.Controls.Add(Me.gbEmailOptions)
        Me.Controls.Add(Me.gbPrintOptions)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPrint"
        Me.Text = ""
        Me.Controls.SetChildIndex(Me.gbPrintOptions, 0)
        Me.Controls.SetChildIndex(Me.gbEmailOptions, 0)
        Me.gbPrintOptions.ResumeLayout(False)
        Me.gbEmailOptions.ResumeLayout(False)
        Me.gbEmailOptions.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbPrintOptions As System.Windows.Forms.GroupBox
    Friend WithEvents UcPrintOptions1 As FenbeNix.Pro.ucProPrintOptions
    Friend WithEvents gbEmailOptions As System.Windows.Forms.GroupBox
    Friend WithEvents rbEmailNone As System.Windows.Forms.RadioButton
    Friend WithEvents txtEmailManual As System.Windows.Forms.TextBox
    Friend WithEvents rbEmailManual As System.Windows.Forms.RadioButton
    Friend WithEvents rbEmailFinSys As System.Windows.Forms.RadioButton
    Friend WithEvents rbEmailTaltavel As System.Windows.Forms.RadioButton
    Friend WithEvents chkUseOutlook As System.Windows.Forms.CheckBox
    Friend WithEvents chkHold As System.Windows.Forms.CheckBox

End Class
