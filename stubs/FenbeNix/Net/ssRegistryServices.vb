' Stand-in for the registry helpers of the maker's FenbeNix.Net library (not available here):
' keys under HKEY_CURRENT_USER, and VB-style settings under its "VB and VBA Program Settings" key
' (Mono keeps the registry in files under ~/.mono/registry).
Imports Microsoft.Win32

Namespace FenbeNix.Net

    Public Module ssRegistryServices

        Private Const HKCU As String = "HKEY_CURRENT_USER\"
        Private Const VBSettings As String = HKCU & "Software\VB and VBA Program Settings\"

        Public Sub ssCreateKeyInHKCU(strKey As String)
            Registry.CurrentUser.CreateSubKey(strKey.Trim("\"c)).Close()
        End Sub

        Public Function ssReadKeyInHKCU(strKey As String, strName As String, objDefault As Object, blnUnused As Boolean) As String
            Return CStr(If(Registry.GetValue(HKCU & strKey.Trim("\"c), strName, objDefault), objDefault))
        End Function

        Public Sub ssWriteKeyInHKCU(strKey As String, strName As String, strValue As String)
            Registry.SetValue(HKCU & strKey.Trim("\"c), strName, If(strValue, ""))
        End Sub

        Public Function ssGetSetting(strApp As String, strSection As String, strKey As String, strDefault As String) As String
            Return CStr(If(Registry.GetValue(VBSettings & strApp & "\" & strSection, strKey, strDefault), strDefault))
        End Function

        Public Sub ssSaveSetting(strApp As String, strSection As String, strKey As String, objValue As Object)
            Registry.SetValue(VBSettings & strApp & "\" & strSection, strKey, Convert.ToString(objValue))
        End Sub

    End Module

End Namespace
