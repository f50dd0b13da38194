Option Strict Off
Option Explicit On

Namespace dsQuotationUDOTableAdapters

    Public Class ClausesTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private _adapter As Global.System.Data.SqlClient.SqlDataAdapter

        Public Sub New()
            MyBase.New
            Me._adapter = New Global.System.Data.SqlClient.SqlDataAdapter()
            Me._adapter.SelectCommand = New Global.System.Data.SqlClient.SqlCommand()
            Me._adapter.SelectCommand.CommandText = "SELECT C.CLAUSE_SEQ, C.CLAUSE_TEXT FROM PCSDBA.D_QUOTATION_CLAUSES C WHERE C.QUOTATION_NO = @DocumentNo AND C.REVISION_NO = @RevisionNo ORDER BY C.CLAUSE_SEQ"
            Me._adapter.SelectCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@DocumentNo", Global.System.Data.SqlDbType.VarChar, 15))
            Me._adapter.SelectCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@RevisionNo", Global.System.Data.SqlDbType.Int))
        End Sub

        Public Overloads Overridable Function Fill(ByVal dataTable As dsQuotationUDO.ClausesDataTable, ByVal DocumentNo As String, ByVal RevisionNo As Integer) As Integer
            Me._adapter.SelectCommand.Parameters(0).Value = DocumentNo
            Me._adapter.SelectCommand.Parameters(1).Value = RevisionNo
            dataTable.Clear
            Return Me._adapter.Fill(dataTable)
        End Function

        Public Sub AssignConnection(ByVal cnNew As Global.System.Data.SqlClient.SqlConnection)
            Me._adapter.SelectCommand.Connection = cnNew
        End Sub
    End Class

End Namespace
