Option Strict Off
Option Explicit On

' The as-at statement has the tables of dsStatements under its own name.
Partial Public Class dsStatementsAsAt
    Inherits dsStatements

    Public Sub New()
        MyBase.New
        Me.DataSetName = "dsStatementsAsAt"
        Me.Namespace = "http://tempuri.org/dsStatementsAsAt.xsd"
    End Sub
End Class
