Imports Microsoft.Office.Interop
''' <summary>
''' Process-wide Outlook session, namespace, folder and last error text, shared by every caller.
''' </summary>
Public Class ssMuGlobals

    Public Shared golSess As Microsoft.Office.Interop.Outlook.Application
    Public Shared golNamespace As Outlook.NameSpace
    Public Shared golFolder As Object

    Public Shared gstrError As String

End Class

''' <summary>
''' Recipient types, with Outlook's values (To = 1, CC = 2, BCC = 3).
''' </summary>
Public Enum ssOLRecipType
    rtRecip = 1
    rtCC = 2
    rtBCC = 3
End Enum
