' Reads, rebuilds and adds custom document properties on the workbook currently active in the
' shared mxl Excel application, and applies a fixed page setup to its active sheet.
' UpdateCustomWorkbookProperties clears every custom property, then feeds each row of a name/value
' table to the number or string adder; GetCustomWorkbookProperties returns a table of that same
' two-column shape. Errors are swallowed throughout: the getter returns Nothing, and the
' Boolean-returning methods return False.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports FenbeNix.Common.clsGlobalFunctions
Imports Microsoft.Office.Core
Imports FenbeNix.Common

Partial Public Class clsExcelApp

#Region " Custom Workbook Properties "

    ''' <summary>
    ''' Any failure, such as having no active workbook, returns Nothing rather than a partly filled
    ''' table, because dt is assigned to the result only after the loop ends.
    ''' </summary>
    Public Function GetCustomWorkbookProperties() As System.Data.DataTable

        GetCustomWorkbookProperties = Nothing

        Dim dt As System.Data.DataTable
        Dim row(1) As String

        Try

            dt = New System.Data.DataTable()
            dt.Columns.Add("PROPERTY")
            dt.Columns.Add("VALUE")

            With mxl
                For Each docProp In .ActiveWorkbook.CustomDocumentProperties
                    row(0) = docProp.Name
                    ' Both columns were added without a type, so they are String columns and
                    ' values are kept as text, such as "3.5".
                    row(1) = docProp.Value
                    dt.Rows.Add(row)
                Next
            End With

            GetCustomWorkbookProperties = dt

        Catch ex As Exception

        End Try

    End Function

    Public Function DeleteCustomWorkbookProperties()
        Dim bSuccess As Boolean = False

        Try

            With mxl
                ' The collection is 1-based and is walked from the end downward, so a deletion
                ' never shifts an index still to be visited; counting upward would skip every
                ' other property.
                For iProp As Integer = .ActiveWorkbook.CustomDocumentProperties.Count To 1 Step -1
                    .ActiveWorkbook.CustomDocumentProperties(iProp).delete()
                Next
                ' This is reached only after every deletion succeeded.
                bSuccess = True
            End With


        Catch ex As Exception

        End Try

        Return bSuccess
    End Function

    Public Function UpdateCustomWorkbookProperties(dtProps As System.Data.DataTable) As Boolean
        Dim bSuccess As Boolean = False

        Try

            With mxl
                ' Clearing first removes any name that is absent from dtProps, so the add helpers
                ' below always create new properties rather than update them.
                For iProp As Integer = .ActiveWorkbook.CustomDocumentProperties.Count To 1 Step -1
                    .ActiveWorkbook.CustomDocumentProperties(iProp).delete()
                Next

                For i As Int16 = 0 To dtProps.Rows.Count - 1
                    ' Column 0 is the name and column 1 the value. IsNumeric picks the type: "42"
                    ' or "3.5" go to the number adder, while "abc" or an empty value go to the
                    ' string adder.
                    If IsNumeric(dtProps.Rows(i)(1)) Then
                        AddCustomWorkbookNumberProperty(CStr(dtProps.Rows(i)(0)), CStr(dtProps.Rows(i)(1)))
                    Else
                        AddCustomWorkbookStringProperty(CStr(dtProps.Rows(i)(0)), dtProps.Rows(i)(1).ToString())
                    End If
                Next

            End With

            bSuccess = True
        Catch ex As Exception

        End Try

        Return bSuccess

    End Function

    Public Sub AddCustomWorkbookStringProperty(ByVal strName As String, ByVal strValue As String)

        With mxl
            ' Indexing by an unknown name throws, and that exception is what routes control to the
            ' create branch. Errors while creating are ignored, so the property can end up absent
            ' without notice.
            Try
                'update the value if the property exists
                .ActiveWorkbook.CustomDocumentProperties(strName).Value = strValue
            Catch ex As Exception 'otherwise create the property
                Try
                    .ActiveWorkbook.CustomDocumentProperties.Add(Name:=strName, LinkToContent:=False, Type:=MsoDocProperties.msoPropertyTypeString, Value:=strValue)
                Catch exp As Exception
                End Try
            End Try
        End With

    End Sub

    Public Sub AddCustomWorkbookNumberProperty(ByVal strName As String, ByVal strValue As String)

        With mxl
            Try
                'update the value if the property exists
                .ActiveWorkbook.CustomDocumentProperties(strName).Value = strValue
            Catch ex As Exception 'otherwise create the property
                Try
                    ' Whole numbers become Number properties and fractions become Float: "42"
                    ' gives 42 = Truncate(42), so Number; "3.5" gives 3.5 ≠ 3, so Float.
                    .ActiveWorkbook.CustomDocumentProperties.Add(Name:=strName, LinkToContent:=False, Type:=If(CDbl(strValue) = Math.Truncate(CDbl(strValue)), MsoDocProperties.msoPropertyTypeNumber, MsoDocProperties.msoPropertyTypeFloat), Value:=strValue)
                Catch exp As Exception
                End Try
            End Try
        End With

    End Sub

#End Region


#Region " SetF1Headings "

    ''' <summary>
    ''' Clears print titles, print area and headers, puts Excel's current-date code &amp;D in the
    ''' left footer, converts margins from inches to points, and fits the sheet onto one portrait
    ''' page.
    ''' </summary>
    Public Sub SetF1Headings()
        With mxl.ActiveSheet.PageSetup
            .PrintTitleRows = ""
            .PrintTitleColumns = ""
            .PrintArea = ""
            .LeftHeader = ""
            .CenterHeader = ""
            .RightHeader = ""
            .LeftFooter = "Report Date: &D"
            .CenterFooter = ""
            .RightFooter = ""
            .LeftMargin = .Application.InchesToPoints(0.75)
            .RightMargin = .Application.InchesToPoints(0.64)
            .TopMargin = .Application.InchesToPoints(0.5)
            .BottomMargin = .Application.InchesToPoints(0.75)
            .HeaderMargin = .Application.InchesToPoints(0.5)
            .FooterMargin = .Application.InchesToPoints(0.5)
            .PrintHeadings = False
            .PrintGridlines = False
            .PrintComments = Excel.XlPrintLocation.xlPrintNoComments
            .CenterHorizontally = False
            .CenterVertically = False
            .Orientation = Excel.XlPageOrientation.xlPortrait
            ' Zoom must be False for FitToPagesWide and FitToPagesTall to take effect.
            .Zoom = False
            .FitToPagesWide = 1
            .FitToPagesTall = 1
        End With


    End Sub


#End Region

End Class
