' Stand-in for the dialog form of the maker's FenbeNix.Net library (not available here): the base
' of the print dialog, with OK and Cancel. OK closes with DialogResult.OK, so the screen's
' FormClosing can act on it.
Namespace FenbeNix.Net

    Public Class frmMasterDialog
        Inherits Form

        Private ReadOnly btnOK As New Button With {.Text = "OK"}
        Private ReadOnly btnCancel As New Button With {.Text = "Cancel"}

        Public Sub New()
            Dim pnlButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
            pnlButtons.Controls.AddRange({btnCancel, btnOK})
            Controls.Add(pnlButtons)
            CancelButton = btnCancel
            AddHandler btnOK.Click, Sub() CloseWith(DialogResult.OK)
            AddHandler btnCancel.Click, Sub() CloseWith(DialogResult.Cancel)
        End Sub

        ' Shown modally, setting DialogResult closes the form; shown modeless, Close does.
        Private Sub CloseWith(dr As DialogResult)
            DialogResult = dr
            If Not Modal Then Close()
        End Sub

        Public WriteOnly Property OKButtonVisible As Boolean
            Set(value As Boolean)
                btnOK.Visible = value
            End Set
        End Property

    End Class

End Namespace
