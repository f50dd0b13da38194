' Stand-in for the maker's FenbeNix.Common print structures (not available here): the bundle of
' print settings the print engines pass around, and one print type read from PRINT_TYPES.
Namespace FenbeNix.Common

    Public Class clsPrintShared

        Public Structure stPrint
            Public Document_Type As String
            Public SeqNo As Integer
            Public document_no As String
            Public blnUseExcel As Boolean
            Public blnUseText As Boolean
            Public blnIsQuotation As Boolean
            Public blnIsRequirement As Boolean
            Public blnIsHospitality As Boolean
            Public blnCurrencyPrint As Boolean
            Public blnQuotationUsesProspect As Boolean
            Public strQuotationNo As String
            Public intQuotationRevNo As Integer
            Public intRequirementID As Integer
            Public strRequirementAlias As String
            Public strModule As String
            Public strAuthStatus As String
            Public PrintOrder As String
            Public Currency_report As String
            Public HeaderRows As Integer
            Public strItemTFforSummariseItem As String
        End Structure

    End Class

    Public Class clsPrintType

        Public Property ConnectString As String = ""
        Public Property Company As String = ""
        Public Property DocumentType As String = ""
        Public Property Seqno As Integer
        Public Property UdoFilename As String = ""
        Public Property HeaderRows As Integer
        Public Property IsHospitality As Boolean
        Public Property RequirementPrint As Boolean

        ' Reads the print type from PCSDBA.PRINT_TYPES (blnPX, the Excel and report types) or
        ' DSDBA.PRINT_TYPES; False when there is no such row.
        Public Function Retrieve(blnPX As Boolean) As Boolean
            Dim dt As DataTable = ssDatabaseServices.ssQuery(ConnectString,
                "SELECT ISNULL(UDO_FILENAME,'') AS UDO_FILENAME, ISNULL(HEADER_ROWS,0) AS HEADER_ROWS," &
                " ISNULL(IS_HOSPITALITY,'N') AS IS_HOSPITALITY, ISNULL(REQUIREMENT_PRINT,'N') AS REQUIREMENT_PRINT" &
                " FROM " & If(blnPX, "PCSDBA", "DSDBA") & ".PRINT_TYPES WHERE DOCUMENT_TYPE = @P0 AND SEQNO = @P1",
                DocumentType, Seqno)
            If dt.Rows.Count = 0 Then Return False
            UdoFilename = dt.Rows(0)("UDO_FILENAME")
            HeaderRows = dt.Rows(0)("HEADER_ROWS")
            IsHospitality = dt.Rows(0)("IS_HOSPITALITY") = "Y"
            RequirementPrint = dt.Rows(0)("REQUIREMENT_PRINT") = "Y"
            Return True
        End Function

    End Class

End Namespace
