' Stand-in for the maker's FenbeNix.Common document objects (not available here): a trading
' document with its lines, a line's components, and an address, read from the DSDBA tables.
Namespace FenbeNix.Common

    Public Class clsDocument

        Public Property DatabaseLogon As clsDatabaseLogon
        Public Property DocumentNumber As String
        Public Property DocumentType As String = ""
        Public Property DocStatus As String = ""
        Public Property DocCurrencyCode As String = ""
        Public Property HomeCurrencyCode As String = ""
        Public ReadOnly Property DocumentItems As New List(Of clsDocItem)

        Public Sub New(objDatabaseLogon As Object, strDocumentNumber As String)
            DatabaseLogon = objDatabaseLogon
            DocumentNumber = strDocumentNumber
        End Sub

        ' False when there is no such document.
        Public Function LoadFromDatabase(blnUnused As Boolean, strUnused As String) As Boolean
            Dim dt As DataTable = ssQuery(DatabaseLogon.ConnectString, "SELECT ISNULL(DOCUMENT_TYPE,'') AS DOCUMENT_TYPE," &
                " ISNULL(STATUS,'') AS STATUS, ISNULL(DOCUMENT_CURRENCY,'') AS DOCUMENT_CURRENCY, ISNULL(HOME_CURRENCY,'') AS HOME_CURRENCY" &
                " FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = @P0", DocumentNumber)
            If dt.Rows.Count = 0 Then Return False
            DocumentType = dt.Rows(0)("DOCUMENT_TYPE")
            DocStatus = dt.Rows(0)("STATUS")
            DocCurrencyCode = dt.Rows(0)("DOCUMENT_CURRENCY")
            HomeCurrencyCode = dt.Rows(0)("HOME_CURRENCY")
            Return True
        End Function

        ' The document's lines in line order.
        Public Sub LoadItemsFromDatabase(blnUnused1 As Boolean, blnUnused2 As Boolean, blnUnused3 As Boolean)
            DocumentItems.Clear()
            For Each dr As DataRow In ssQuery(DatabaseLogon.ConnectString, "SELECT DI.ITEM_ID, ISNULL(DI.DESCRIPTION,'') AS DESCRIPTION," &
                    " ISNULL(S.DESCRIPTION,'') AS STATUS_NAME, ISNULL(S2.DESCRIPTION,'') AS INV_STATUS_NAME, ISNULL(DI.PRICE,0) AS PRICE," &
                    " ISNULL(DI.QUANTITY,0) AS QUANTITY, ISNULL(U.SYMBOL,'') AS UOM_SYMBOL, ISNULL(DI.HOME_NET_VALUE,0) AS HOME_NET_VALUE, DI.DELIVERY_DATE" &
                    " FROM DSDBA.DOCUMENT_ITEMS DI LEFT OUTER JOIN DSDBA.DOC_ITEM_STATUS S ON S.STATUS = DI.STATUS" &
                    " LEFT OUTER JOIN DSDBA.DOC_ITEM_STATUS S2 ON S2.STATUS = DI.INVOICE_STATUS" &
                    " LEFT OUTER JOIN DSDBA.UNITS_OF_MEASURE U ON U.UOM_CODE = DI.UOM_CODE" &
                    " WHERE DI.DOCUMENT_NO = @P0 ORDER BY DI.LINE_NO, DI.REPLICA_ITEM_SEQ", DocumentNumber).Rows
                DocumentItems.Add(New clsDocItem With {.ItemID = dr("ITEM_ID"), .Description = dr("DESCRIPTION"),
                    .StatusName = dr("STATUS_NAME"), .InvStatusName = dr("INV_STATUS_NAME"), .Price = dr("PRICE"),
                    .Quantity = dr("QUANTITY"), .UoMSymbol = dr("UOM_SYMBOL"), .HomeNetValue = dr("HOME_NET_VALUE"),
                    .DeliveryDate = If(IsDBNull(dr("DELIVERY_DATE")), Date.MinValue, dr("DELIVERY_DATE"))})
            Next
        End Sub

    End Class

    Public Class clsDocItem
        Public Property ItemID As String
        Public Property Description As String
        Public Property StatusName As String
        Public Property InvStatusName As String
        Public Property Price As Double
        Public Property Quantity As Double
        Public Property UoMSymbol As String
        Public Property HomeNetValue As Double
        ' Date.MinValue when the line has no delivery date.
        Public Property DeliveryDate As Date
    End Class

    ' The components a document line is made from, with the stock held of each.
    Public Class clsDocItemComponent

        Public Property ConnectString As String
        Public Property Company As String
        Public Property DocumentNo As String
        Public Property ItemId As String
        Public Property ReplicaItemSeq As Integer

        ' SOURCE_ITEM_ID, DESCRIPTION, UNIT_QUANTITY, QUANTITY, TOTAL_STOCK; Nothing when the line
        ' has no components.
        Public Function RetrieveAsDataset(blnUnused As Boolean) As DataSet
            Dim dt As DataTable = ssQuery(ConnectString, "SELECT C.SOURCE_ITEM_ID, ISNULL(C.DESCRIPTION,'') AS DESCRIPTION," &
                " ISNULL(C.UNIT_QUANTITY,0) AS UNIT_QUANTITY, ISNULL(C.QUANTITY,0) AS QUANTITY," &
                " ISNULL((SELECT SUM(S.QUANTITY) FROM DSDBA.STOCKLOCATION_ITEM S WHERE S.COMPANY = C.COMPANY AND S.ITEM_ID = C.SOURCE_ITEM_ID),0) AS TOTAL_STOCK" &
                " FROM DSDBA.DOC_ITEM_COMPONENTS C WHERE C.COMPANY = @P0 AND C.DOCUMENT_NO = @P1 AND C.ITEM_ID = @P2 AND C.REPLICA_ITEM_SEQ = @P3" &
                " ORDER BY C.SOURCE_ITEM_ID", Company, DocumentNo, ItemId, ReplicaItemSeq)
            If dt.Rows.Count = 0 Then Return Nothing
            Dim ds As New DataSet("dsComponents")
            ds.Tables.Add(dt)
            Return ds
        End Function

    End Class

    Public Class clsAddress

        Public Property DatabaseLogon As clsDatabaseLogon
        Public Property AddressId As Integer
        Public Property AddressName As String = ""
        Public Property Address1 As String = ""
        Public Property Address2 As String = ""
        Public Property Address3 As String = ""
        Public Property PostTown As String = ""
        Public Property County As String = ""
        Public Property Postcode As String = ""
        Public Property Country As String = ""

        ' The postcode's two parts, either side of its first space.
        Public ReadOnly Property PostCode1 As String
            Get
                Return Postcode.Split(" "c)(0)
            End Get
        End Property

        Public ReadOnly Property PostCode2 As String
            Get
                Return Mid(Postcode, Len(PostCode1) + 2)
            End Get
        End Property

        ' Reads address AddressId from DSDBA.ADDRESSES; False when there is none.
        Public Function PopulateFromTaltavelAddress(blnUnused As Boolean) As Boolean
            Dim dt As DataTable = ssQuery(DatabaseLogon.ConnectString, "SELECT * FROM DSDBA.ADDRESSES WHERE ADDRESS_ID = @P0", CStr(AddressId))
            If dt.Rows.Count = 0 Then Return False
            Dim dr As DataRow = dt.Rows(0)
            AddressName = Convert.ToString(dr("ADDRESS_NAME"))
            Address1 = Convert.ToString(dr("ADDRESS1"))
            Address2 = Convert.ToString(dr("ADDRESS2"))
            Address3 = Convert.ToString(dr("ADDRESS3"))
            PostTown = Convert.ToString(dr("POST_TOWN"))
            County = Convert.ToString(dr("COUNTY"))
            Postcode = Convert.ToString(dr("POSTCODE"))
            Country = Convert.ToString(dr("COUNTRY"))
            Return True
        End Function

    End Class

End Namespace
