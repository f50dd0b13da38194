' Stand-in for Microsoft.Reporting.WinForms.ReportDataSource, ReportParameter, Warning and
' LocalProcessingException (the RDLC report viewer's library, not available here).
Namespace Microsoft.Reporting.WinForms

    Public Class ReportDataSource
        Public Property Name As String
        Public Property Value As Object

        Public Sub New(name As String, dataSourceValue As Object)
            Me.Name = name
            Value = dataSourceValue
        End Sub
    End Class

    Public Class ReportParameter
        Public Property Name As String
        Public Property Value As String

        ''' <summary>
        ''' visible is ignored and not kept, unlike the real ReportParameter's Visible.
        ''' </summary>
        Public Sub New(name As String, value As String, visible As Boolean)
            Me.Name = name
            Me.Value = value
        End Sub
    End Class

    Public Class Warning
    End Class

    Public Class LocalProcessingException
        Inherits Exception

        Public Sub New(message As String, inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

End Namespace
