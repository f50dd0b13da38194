' Stand-in for Microsoft.Reporting.WinForms.ReportViewer, the RDLC report viewer control (not
' available here): it shows the report's parameters and each data source's rows in a grid.
' The Show* flags are kept but there is no toolbar for them to show or hide.
Namespace Microsoft.Reporting.WinForms

    Public Class ReportViewer
        Inherits UserControl

        Public ReadOnly Property LocalReport As New LocalReport
        Public Property ShowExportButton As Boolean = True
        Public Property ShowPrintButton As Boolean = True
        Public Property ShowBackButton As Boolean = True
        Public Property ShowContextMenu As Boolean = True
        Public Property ShowDocumentMapButton As Boolean = True
        Public Property ShowFindControls As Boolean = True
        Public Property ShowStopButton As Boolean = True

        Public Sub RefreshReport()
            Controls.Clear()
            Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .FlowDirection = FlowDirection.TopDown, .WrapContents = False}
            Controls.Add(pnl)
            Try
                LocalReport.Check()
                pnl.Controls.Add(New Label With {.AutoSize = True, .Text = String.Join(vbCrLf, LocalReport.ParameterLines)})
                For Each ds In LocalReport.DataSources
                    pnl.Controls.Add(New Label With {.AutoSize = True, .Text = ds.Name})
                    pnl.Controls.Add(New DataGridView With {.DataSource = ds.Value, .ReadOnly = True, .AllowUserToAddRows = False, .Width = Width - 30, .Height = 250})
                Next
            Catch ex As Exception
                ' The real viewer shows processing errors in its report area.
                pnl.Controls.Add(New Label With {.AutoSize = True, .Text = ex.Message & vbCrLf & ex.InnerException?.Message})
            End Try
        End Sub

    End Class

End Namespace
