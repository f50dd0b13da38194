' Builds and runs the print queries for production documents. Each query function assembles its
' SQL text, opens a connection from the logon's connect string, binds the document number as
' @DocNumber, and fills a DataSet named "dsPrint" with one table, "Print". A failure is written to
' the console and rethrown, and the connection is always disposed. A further overload forwards a
' document print query request with fixed workflow and status tables.
Imports System.Data.SqlClient
Imports FenbeNix.Common
Partial Public Class clsUDO


#Region "Print (Production module)"

    ''' <summary>
    ''' Combines stock-module items from provisional and works order allocations for one document.
    ''' A failed connection or fill is passed on to the caller.
    ''' </summary>
    Public Shared Function GetWorksOrderMadeFromDataset(ByVal dl As clsDatabaseLogon, ByVal strDocNumber As String) As DataSet
        ' Stays Nothing only on a failure path, and that path rethrows, so a normal return always
        ' carries a filled DataSet.
        Dim resDS As DataSet = Nothing

        Dim sql As String = ""
        Dim cn As New SqlConnection

        ' The first branch reads provisional allocations; the second reads works order allocations
        ' with identical columns, so the two can be combined.
        sql = "SELECT A.ITEM_ID AS 'MadeFromItemID',"
        sql += vbCrLf + " MI.DESCRIPTION AS 'MadeFromDescription',"
        sql += vbCrLf + " A.QUANTITY AS 'MadeFromQty',"
        sql += vbCrLf + " U.SYMBOL AS 'MadeFromUnits',"
        ' Takes the document's stock location from DOCUMENTS, finds this item's row for that
        ' location, and returns its sublocation's description, or 'NSI' when no row matches.
        sql += vbCrLf + " (SELECT ISNULL((SELECT SL.DESCRIPTION"
        sql += vbCrLf + " FROM DSDBA.STOCKLOCATION_ITEM SLI"
        sql += vbCrLf + " INNER JOIN DSDBA.STOCK_LOCATIONS SL"
        sql += vbCrLf + " ON SL.COMPANY = SLI.COMPANY"
        sql += vbCrLf + " AND SL.STOCK_LOCATION = SLI.SUBLOCATION"
        sql += vbCrLf + " WHERE SLI.STOCK_LOCATION = "
        sql += vbCrLf + " (SELECT STOCK_LOCATION"
        sql += vbCrLf + " FROM DSDBA.DOCUMENTS"
        sql += vbCrLf + " WHERE DOCUMENT_NO = A.DOCUMENT_NO)"
        sql += vbCrLf + " AND SLI.ITEM_ID = A.ITEM_ID),'NSI')) AS MadeFromItemDefaultLocation"
        sql += vbCrLf + " FROM DSDBA.PROVISIONAL_ALLOCS A"
        sql += vbCrLf + " INNER JOIN DSDBA.MODULE_ITEMS MI"
        sql += vbCrLf + " ON MI.COMPANY = A.COMPANY"
        sql += vbCrLf + " AND MI.ITEM_ID = A.ITEM_ID"
        sql += vbCrLf + " INNER JOIN DSDBA.UNITS_OF_MEASURE U"
        sql += vbCrLf + " ON U.UOM_CODE = A.UOM_CODE"
        sql += vbCrLf + " WHERE A.DOCUMENT_NO = @DocNumber"
        sql += vbCrLf + " AND MI.MODULE = 'ST'"

        ' UNION removes duplicate rows, so an item with the same quantity, units and location in
        ' both allocation tables gives one row, e.g. item X qty 5 in both yields a single X row.
        sql += vbCrLf + " UNION"

        sql += vbCrLf + " SELECT A.ITEM_ID AS 'MadeFromItemID',"
        sql += vbCrLf + " MI.DESCRIPTION AS 'MadeFromDescription',"
        sql += vbCrLf + " A.QUANTITY AS 'MadeFromQty',"
        sql += vbCrLf + " U.SYMBOL AS 'MadeFromUnits',"
        sql += vbCrLf + " (SELECT ISNULL((SELECT SL.DESCRIPTION"
        sql += vbCrLf + " FROM DSDBA.STOCKLOCATION_ITEM SLI"
        sql += vbCrLf + " INNER JOIN DSDBA.STOCK_LOCATIONS SL"
        sql += vbCrLf + " ON SL.COMPANY = SLI.COMPANY"
        sql += vbCrLf + " AND SL.STOCK_LOCATION = SLI.SUBLOCATION"
        sql += vbCrLf + " WHERE SLI.STOCK_LOCATION = "
        sql += vbCrLf + " (SELECT STOCK_LOCATION"
        sql += vbCrLf + " FROM DSDBA.DOCUMENTS"
        sql += vbCrLf + " WHERE DOCUMENT_NO = A.DOCUMENT_NO)"
        sql += vbCrLf + " AND SLI.ITEM_ID = A.ITEM_ID),'NSI')) AS MadeFromItemDefaultLocation"
        sql += vbCrLf + " FROM DSDBA.WORKS_ORDER_ALLOCS A"
        sql += vbCrLf + " INNER JOIN DSDBA.MODULE_ITEMS MI"
        sql += vbCrLf + " ON MI.COMPANY = A.COMPANY"
        sql += vbCrLf + " AND MI.ITEM_ID = A.ITEM_ID"
        sql += vbCrLf + " INNER JOIN DSDBA.UNITS_OF_MEASURE U"
        sql += vbCrLf + " ON U.UOM_CODE = A.UOM_CODE"
        sql += vbCrLf + " WHERE A.DOCUMENT_NO = @DocNumber"
        sql += vbCrLf + " AND MI.MODULE = 'ST'"

        ' Applies to the whole union and sorts by the first column, the made-from item ID.
        sql += " ORDER BY 1"

        Try
            cn.ConnectionString = dl.ConnectString
            cn.Open()
            Dim cmd As New SqlCommand(sql, cn)
            ' A Nothing document number is sent as an empty string, so the parameter always has a
            ' string value.
            cmd.Parameters.AddWithValue("@DocNumber", If(strDocNumber, ""))
            Dim da As New SqlDataAdapter
            resDS = New DataSet("dsPrint")
            da.SelectCommand = cmd
            ' Callers find the result under the table name "Print" in the DataSet "dsPrint".
            da.Fill(resDS, "Print")
            da = Nothing
            cn.Close()
        Catch ex As Exception
            ' Throw without an argument rethrows the same exception with its stack trace intact.
            Console.WriteLine(ex.Message)
            Throw
        Finally
            ' Runs on both paths, so the connection is released even when an exception skips
            ' Close.
            cn.Dispose()
        End Try
        Return resDS
    End Function

    ''' <summary>
    ''' Returns the stock-module issue items recorded in finishing for one document, with the same
    ''' connection, parameter and error handling as the made-from query.
    ''' </summary>
    Public Shared Function GetFinishingItemsDataset(ByVal dl As clsDatabaseLogon, ByVal strDocNumber As String) As DataSet
        Dim resDS As DataSet = Nothing

        Dim sql As String = ""
        Dim cn As New SqlConnection

        ' DISTINCT collapses rows that repeat the same item, description, quantity and location.
        sql = "SELECT DISTINCT DIF.ISSUE_ITEM_ID AS 'IssueItemID',"
        sql += vbCrLf + " MI.DESCRIPTION AS 'IssueItemDescription',"
        sql += vbCrLf + " DIF.ISSUE_QUANTITY AS 'IssueQty',"
        sql += vbCrLf + " (SELECT ISNULL((SELECT SL.DESCRIPTION"
        sql += vbCrLf + " FROM DSDBA.STOCKLOCATION_ITEM SLI"
        sql += vbCrLf + " INNER JOIN DSDBA.STOCK_LOCATIONS SL"
        sql += vbCrLf + " ON SL.COMPANY = SLI.COMPANY"
        sql += vbCrLf + " AND SL.STOCK_LOCATION = SLI.SUBLOCATION"
        sql += vbCrLf + " WHERE SLI.STOCK_LOCATION = "
        sql += vbCrLf + " (SELECT STOCK_LOCATION"
        sql += vbCrLf + " FROM DSDBA.DOCUMENTS"
        ' The location is keyed on the issuing document's number, not on the document being
        ' printed.
        sql += vbCrLf + " WHERE DOCUMENT_NO = DIF.ISSUE_DOCUMENT_NO)"
        sql += vbCrLf + " AND SLI.ITEM_ID = DIF.ISSUE_ITEM_ID),'NSI')) AS IssueItemDefaultLocation"
        sql += vbCrLf + " FROM PCSDBA.D_DOCUMENT_ITEM_FINISHING DIF"
        sql += vbCrLf + " INNER JOIN DSDBA.MODULE_ITEMS MI"
        sql += vbCrLf + " ON MI.COMPANY = DIF.COMPANY"
        sql += vbCrLf + " AND MI.ITEM_ID = DIF.ISSUE_ITEM_ID"
        sql += vbCrLf + " WHERE DIF.DOCUMENT_NO = @DocNumber"
        sql += vbCrLf + " AND MI.MODULE = 'ST'"
        ' Rows with a nonzero reissue sequence are excluded. No ORDER BY is given, so row order is
        ' not fixed.
        sql += vbCrLf + " AND DIF.REISSUE_SEQ = 0"
        Try
            cn.ConnectionString = dl.ConnectString
            cn.Open()
            Dim cmd As New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@DocNumber", If(strDocNumber, ""))
            Dim da As New SqlDataAdapter
            resDS = New DataSet("dsPrint")
            da.SelectCommand = cmd
            da.Fill(resDS, "Print")
            da = Nothing
            cn.Close()
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Throw
        Finally
            cn.Dispose()
        End Try
        Return resDS
    End Function

#End Region


#Region "Nested class for Print"
    ''' <summary>
    ''' Overload that supplies clsFenbeNixCommonGlobals.gcPXWF and gcPXSS as the workflow and status
    ''' tables.
    ''' </summary>
    Public Shared Function GetDocumentPrintQuery(dl As clsDatabaseLogon, stpPrintStructure As clsPrintShared.stPrint, blnWithTerms As Boolean,
                                                 blnMatrixPrint As Boolean, blnUseQuantityAndPriceAsEntered As Boolean) As String
        ' The fixed tables are passed between blnMatrixPrint and blnUseQuantityAndPriceAsEntered,
        ' matching the longer overload's parameter order.
        Return GetDocumentPrintQuery(dl,
                                     stpPrintStructure,
                                     blnWithTerms, blnMatrixPrint,
                                     clsFenbeNixCommonGlobals.gcPXWF, clsFenbeNixCommonGlobals.gcPXSS,
                                     blnUseQuantityAndPriceAsEntered)
    End Function
#End Region

End Class
