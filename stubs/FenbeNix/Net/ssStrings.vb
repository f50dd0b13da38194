' Stand-in for the string, number and date helpers of the maker's FenbeNix.Net library (not
' available here).
Imports System.Configuration
Imports System.Text.RegularExpressions

Namespace FenbeNix.Net

    Public Module ssStrings

        ' What a prompt returns when the user cancels it, told apart from any text they could enter.
        Public Function ssUserCancelledString() As String
            Return ChrW(27) & "UserCancelled" & ChrW(27)
        End Function

        ' The worksheet protection key, from the program's settings.
        Public Function ssEncryptionKey() As String
            Return ConfigurationManager.AppSettings("SheetProtectionKey")
        End Function

        ' The text before the first strChar, or all of it when there is none.
        Public Function ssLeftOfChar(strText As String, strChar As String) As String
            Dim intAt As Integer = InStr(strText, strChar)
            Return If(intAt = 0, strText, Left(strText, intAt - 1))
        End Function

        ' The text after the first strChar, or "" when there is none.
        Public Function ssRightOfChar(strText As String, strChar As String) As String
            Dim intAt As Integer = InStr(strText, strChar)
            Return If(intAt = 0, "", Mid(strText, intAt + Len(strChar)))
        End Function

        ' The text between the first and second strChar (to the end when there is no second).
        Public Function ssBetweenTwoChars(strText As String, strChar As String) As String
            Return ssLeftOfChar(ssRightOfChar(strText, strChar), strChar)
        End Function

        Public Function ssCreateArrayOnChar(strText As String, strChar As String, blnTrim As Boolean) As String()
            Return Split(strText, strChar).Select(Function(s) If(blnTrim, Trim(s), s)).ToArray()
        End Function

        Public Function ssRegexTestEmailAddress(strAddress As String, intUnused As Integer, blnUnused As Boolean) As Boolean
            Return Regex.IsMatch(Trim(strAddress), "^[^@\s]+@[^@\s]+\.[^@\s]+$")
        End Function

        ' Carriage returns dropped, so a cell keeps only line feeds.
        Public Function ssReplaceChr13(objText As Object) As String
            Return Convert.ToString(objText).Replace(vbCr, "")
        End Function

    End Module

    Public Module ssNumbers

        ' The text as a whole number of the given bits; 0 when it is not a number or out of range.
        Public Function ssConvertToInteger(strValue As String, intBits As Integer) As Long
            Dim lngValue As Long
            If Not Long.TryParse(strValue, lngValue) OrElse Math.Abs(lngValue) >= 2 ^ (intBits - 1) Then Return 0
            Return lngValue
        End Function

        ' A number with a decimal part written out, unlike a whole number.
        Public Function ssIsDecimal(objValue As Object) As Boolean
            Return IsNumeric(objValue) AndAlso Convert.ToString(objValue).Contains(Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator)
        End Function

    End Module

    Public Module ssDatesAndTimes

        Public Function ssEndOfLastMonth(datDate As Date) As Date
            Return datDate.Date.AddDays(1 - datDate.Day).AddDays(-1)
        End Function

        Public Function ssAddNoOfMonths(datDate As Date, intMonths As Integer) As Date
            Return datDate.AddMonths(intMonths)
        End Function

    End Module

End Namespace
