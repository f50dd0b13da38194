' Stand-in for the work form of the maker's FenbeNix.Net library (not available here): the base
' of the program's screens, with a top panel (caption, comment, logo) and a button bar (help,
' action, cancel).
Namespace FenbeNix.Net

    Public Enum sseMasterWorkFormSize
        ssWithActionButtonsAndTakeActionPanel
    End Enum

    Public Class frmMasterWorkForm
        Inherits Form

        Public Event TakeActionNow()

        Private ReadOnly pnlTop As New Panel With {.Dock = DockStyle.Top, .Height = 45, .Padding = New Padding(8, 4, 8, 2), .BackColor = Color.White}
        Private ReadOnly lblCaption As New Label With {.Dock = DockStyle.Top, .Height = 20, .Font = New Font(Font, FontStyle.Bold)}
        Private ReadOnly lblComment As New Label With {.Dock = DockStyle.Fill}
        Private ReadOnly lblLogo As New Label With {.Dock = DockStyle.Right, .Width = 90, .Text = "FenbeNix", .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font(Font.FontFamily, 12, FontStyle.Bold)}
        Private ReadOnly pnlButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
        Private ReadOnly btnCancel As New Button With {.Text = "Cancel"}
        Private ReadOnly btnAction As New Button With {.Text = "OK", .Visible = False}
        Private ReadOnly btnHelp As New Button With {.Text = "Help", .Visible = False}
        Private mblnTopBitsVisible As Boolean = True
        Private mstrFormComment As String = ""

        Public Property WebHelpURL As String = ""
        Public Property MasterWorkFormSize As sseMasterWorkFormSize

        Public Sub New()
            pnlTop.Controls.AddRange({lblComment, lblCaption, lblLogo})
            pnlButtons.Controls.AddRange({btnCancel, btnAction, btnHelp})
            Controls.AddRange({pnlTop, pnlButtons})
            AddHandler btnCancel.Click, Sub() Close()
            AddHandler btnAction.Click, Sub() RaiseEvent TakeActionNow()
            AddHandler btnHelp.Click, Sub() ssShellOpen(WebHelpURL)
        End Sub

        ' With the top bits shown, the screen's own controls move down below them as one block;
        ' those anchored to the bottom keep their bottom edge.
        Protected Overrides Sub OnLoad(e As EventArgs)
            Dim ctlOwn = Controls.Cast(Of Control).Where(Function(c) c IsNot pnlTop AndAlso c IsNot pnlButtons).ToList()
            Dim intMove As Integer = If(mblnTopBitsVisible AndAlso ctlOwn.Count > 0, pnlTop.Height - ctlOwn.Min(Function(c) c.Top), 0)
            If intMove > 0 Then
                For Each c In ctlOwn
                    c.SetBounds(c.Left, c.Top + intMove, c.Width, c.Height - If((c.Anchor And AnchorStyles.Bottom) <> 0, intMove, 0))
                Next
            End If
            RefreshFormComment()
            MyBase.OnLoad(e)
        End Sub

        Public Property FormCaption As String
            Get
                Return lblCaption.Text
            End Get
            Set(value As String)
                lblCaption.Text = value
                Text = value
            End Set
        End Property

        Public Property FormComment As String
            Get
                Return mstrFormComment
            End Get
            Set(value As String)
                mstrFormComment = value
            End Set
        End Property

        Public Sub RefreshFormComment()
            lblComment.Text = mstrFormComment
        End Sub

        Public Property TopBitsVisible As Boolean
            Get
                Return mblnTopBitsVisible
            End Get
            Set(value As Boolean)
                mblnTopBitsVisible = value
                pnlTop.Visible = value
            End Set
        End Property

        Public WriteOnly Property FenbeNixLogoVisible As Boolean
            Set(value As Boolean)
                lblLogo.Visible = value
            End Set
        End Property

        Public WriteOnly Property MelvizaLogoVisible As Boolean
            Set(value As Boolean)
                FenbeNixLogoVisible = value
            End Set
        End Property

        Public WriteOnly Property ActionButtonVisible As Boolean
            Set(value As Boolean)
                btnAction.Visible = value
            End Set
        End Property

        Public WriteOnly Property HelpButtonVisible As Boolean
            Set(value As Boolean)
                btnHelp.Visible = value
            End Set
        End Property

        Public WriteOnly Property ActionButtonText As String
            Set(value As String)
                btnAction.Text = value
            End Set
        End Property

        Public WriteOnly Property CancelButtonText As String
            Set(value As String)
                btnCancel.Text = value
            End Set
        End Property

        Public Sub EnableOKButton()
            btnAction.Enabled = True
        End Sub

        Public Sub DisableOKButton()
            btnAction.Enabled = False
        End Sub

    End Class

End Namespace
