' Stand-in for the maker's FenbeNix.Common clsJALTEVIAConstants (not available here): the report
' server's name, address and template share. Taken from the program's settings (appSettings keys
' ServerName, ServerIP, UDOFolder) so that no fixed address is called.
Imports System.Configuration

Namespace FenbeNix.Common

    Public Class clsJALTEVIAConstants

        Public Shared ReadOnly Property ServerName As String = ConfigurationManager.AppSettings("ServerName")
        Public Shared ReadOnly Property ServerIP As String = ConfigurationManager.AppSettings("ServerIP")
        Public Shared ReadOnly Property UDOFolder As String = ConfigurationManager.AppSettings("UDOFolder")

    End Class

End Namespace
