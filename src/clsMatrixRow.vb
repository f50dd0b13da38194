''' <summary>
''' Holds one row of string values. Reference, despatch number, code, description, comment,
''' quantity, unit and total all start empty, and the column array gets intCols + 1 slots, so
''' columns are addressed from 1.
''' </summary>
Public Class clsMatrixRow

    Public m_Ref As String
    Public m_Despatch_No As String
    Public m_Code As String
    Public m_Desc As String
    Public m_Comment As String
    Public m_Col() As String
    Public m_Qty As String
    Public m_Unit As String
    Public m_Total As String

    Sub New(ByVal intCols As Integer)

        m_Ref = ""
        m_Despatch_No = ""
        m_Code = ""
        m_Desc = ""
        m_Comment = ""
        ReDim m_Col(intCols)
        ' Indexes 1 to intCols are set to empty; index 0 stays Nothing.
        For i As Int16 = 1 To intCols
            m_Col(i) = ""
        Next
        m_Qty = ""
        m_Unit = ""
        m_Total = ""

    End Sub

End Class
