' Stand-in for Microsoft Excel: the constants the project passes, with Excel's own numbers.
Namespace Microsoft.Office.Interop.Excel

    Public Enum Constants
        xlAutomatic = -4105
        xlBoth = 1
        xlBottom = -4107
        xlCenter = -4108
        xlLeft = -4131
        xlLightHorizontal = 11
        xlNone = -4142
        xlRight = -4152
        xlTop = -4160
    End Enum

    Public Enum XlBordersIndex
        xlDiagonalDown = 5
        xlDiagonalUp = 6
        xlEdgeLeft = 7
        xlEdgeTop = 8
        xlEdgeBottom = 9
        xlEdgeRight = 10
        xlInsideVertical = 11
        xlInsideHorizontal = 12
    End Enum

    Public Enum XlBorderWeight
        xlThin = 2
        xlMedium = -4138
        xlThick = 4
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
        xlDouble = -4119
    End Enum

    Public Enum XlCalculation
        xlCalculationAutomatic = -4105
        xlCalculationManual = -4135
    End Enum

    Public Enum XlCellType
        xlCellTypeLastCell = 11
    End Enum

    Public Enum XlColorIndex
        xlColorIndexAutomatic = -4105
    End Enum

    ''' <summary>
    ''' Excel's XlDirection also has xlToLeft, which this enum leaves out, so Delete in ExcelRange
    ''' passes that direction as a bare number.
    ''' </summary>
    Public Enum XlDirection
        xlDown = -4121
        xlToRight = -4161
        xlUp = -4162
    End Enum

    Public Enum XlDVAlertStyle
        xlValidAlertStop = 1
    End Enum

    Public Enum XlDVType
        xlValidateTextLength = 6
    End Enum

    Public Enum XlFileFormat
        xlCSV = 6
    End Enum

    Public Enum XlFindLookIn
        xlFormulas = -4123
    End Enum

    Public Enum XlFixedFormatType
        xlTypePDF = 0
    End Enum

    Public Enum XlFormatConditionOperator
        xlLessEqual = 8
    End Enum

    Public Enum XlLookAt
        xlPart = 2
    End Enum

    Public Enum XlPageOrientation
        xlPortrait = 1
        xlLandscape = 2
    End Enum

    Public Enum XlPaperSize
        xlPaperA3 = 8
        xlPaperA4 = 9
    End Enum

    Public Enum XlPasteType
        xlPasteValues = -4163
    End Enum

    Public Enum XlPattern
        xlPatternSolid = 1
    End Enum

    Public Enum XlPivotTableSourceType
        xlDatabase = 1
    End Enum

    Public Enum XlPrintLocation
        xlPrintNoComments = -4142
    End Enum

    Public Enum XlSaveAsAccessMode
        xlNoChange = 1
    End Enum

    Public Enum XlSearchDirection
        xlNext = 1
        xlPrevious = 2
    End Enum

    Public Enum XlSearchOrder
        xlByRows = 1
        xlByColumns = 2
    End Enum

    Public Enum XlSortDataOption
        xlSortNormal = 0
    End Enum

    Public Enum XlSortOrder
        xlAscending = 1
        xlDescending = 2
    End Enum

    Public Enum XlSortOrientation
        xlSortColumns = 1
    End Enum

    Public Enum XlWindowState
        xlMinimized = -4140
    End Enum

    Public Enum XlYesNoGuess
        xlNo = 2
    End Enum

End Namespace
