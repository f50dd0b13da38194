Option Strict Off
Option Explicit On

Partial Public Class dsStatementsAsAt
    Inherits Global.System.Data.DataSet

    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "dsStatementsAsAt"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/dsStatementsAsAt.xsd"
        Me.EnforceConstraints = true
        MyBase.Tables.Add(New DetailsDataTable)
        MyBase.Tables.Add(New AgeingDataTable)
    End Sub

    Partial Public Class DetailsDataTable
        Inherits Global.System.Data.TypedTableBase(Of DetailsRow)

        Public Sub New()
            MyBase.New
            Me.TableName = "Details"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        Private Sub InitClass()
            MyBase.Columns.Add("ACCOUNT", GetType(String))
            MyBase.Columns.Add("ACCOUNT_TITLE", GetType(String))
            MyBase.Columns.Add("DREAM_EMAIL", GetType(String))
            MyBase.Columns.Add("SUDDEN_EMAIL", GetType(String))
            MyBase.Columns.Add("FAXNO", GetType(String))
            MyBase.Columns.Add("CONTACT", GetType(String))
            MyBase.Columns.Add("SALUTATION", GetType(String))
            MyBase.Columns.Add("LINE_DESCRIPTION", GetType(String))
            MyBase.Columns.Add("HOME_VALUE", GetType(Decimal))
            MyBase.Columns.Add("ACC_VALUE", GetType(Decimal))
            MyBase.Columns.Add("DOCDATE", GetType(Date))
            MyBase.Columns.Add("DUEDATE", GetType(Date))
            MyBase.Columns.Add("CURRENCY", GetType(String))
            MyBase.Columns.Add("CURRENCYTITLE", GetType(String))
            MyBase.Columns.Add("SYMBOL", GetType(String))
            MyBase.Columns.Add("ADDRESS_NAME", GetType(String))
            MyBase.Columns.Add("ADDRESS1", GetType(String))
            MyBase.Columns.Add("ADDRESS2", GetType(String))
            MyBase.Columns.Add("ADDRESS3", GetType(String))
            MyBase.Columns.Add("POST_TOWN", GetType(String))
            MyBase.Columns.Add("COUNTY", GetType(String))
            MyBase.Columns.Add("COUNTRY", GetType(String))
            MyBase.Columns.Add("POST_CODE", GetType(String))
            MyBase.Columns.Add("DOCTYPE", GetType(String))
            MyBase.Columns.Add("DOCNUM", GetType(Integer))
            MyBase.Columns.Add("REFERENCE_6", GetType(String))
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DetailsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DetailsRow)
        End Function
    End Class

    Partial Public Class AgeingDataTable
        Inherits Global.System.Data.TypedTableBase(Of AgeingRow)

        Public Sub New()
            MyBase.New
            Me.TableName = "Ageing"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        Private Sub InitClass()
            MyBase.Columns.Add("HOME_BALANCE", GetType(Decimal))
            MyBase.Columns.Add("ACC_BALANCE", GetType(Decimal))
            MyBase.Columns.Add("STATEMENT_DATE", GetType(Date))
            MyBase.Columns.Add("DEBT_CATEGORY", GetType(String))
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New AgeingRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(AgeingRow)
        End Function
    End Class

    Partial Public Class DetailsRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class

    Partial Public Class AgeingRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class
End Class
