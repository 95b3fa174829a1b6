' Stands in for the maker's FenbeNix.Net.ssRegistryServices: values under HKEY_CURRENT_USER\Software\<key>, kept as text.
Imports Microsoft.Win32

Namespace FenbeNix.Net
    Public Module ssRegistryServices

        Public Sub ssCreateKeyInHKCU(ByVal strKey As String)
            Registry.CurrentUser.CreateSubKey(FullKey(strKey)).Close()
        End Sub

        ' Stores the value as text (True/False for a Boolean, "" for Nothing).
        Public Sub ssWriteKeyInHKCU(ByVal strKey As String, ByVal strValueName As String, ByVal objValue As Object)
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(FullKey(strKey))
                key.SetValue(strValueName, If(objValue Is Nothing, "", objValue.ToString()), RegistryValueKind.String)
            End Using
        End Sub

        ' The stored text, or strDefault when the key or value is absent (written there when blnWriteDefault).
        Public Function ssReadKeyInHKCU(ByVal strKey As String, ByVal strValueName As String, ByVal strDefault As String, ByVal blnWriteDefault As Boolean) As String
            Dim objValue As Object = Nothing
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(FullKey(strKey))
                If key IsNot Nothing Then objValue = key.GetValue(strValueName)
            End Using
            If objValue Is Nothing Then
                If blnWriteDefault Then ssWriteKeyInHKCU(strKey, strValueName, strDefault)
                Return strDefault
            End If
            Return objValue.ToString()
        End Function

        ' Reads what VB's SaveSetting keeps: HKCU\Software\VB and VBA Program Settings\<app>\<section>, value <key>.
        Public Function ssGetSetting(ByVal strAppName As String, ByVal strSection As String, ByVal strKey As String, ByVal strDefault As String) As String
            Return ssReadKeyInHKCU("VB and VBA Program Settings\" & strAppName & "\" & strSection, strKey, strDefault, False)
        End Function

        Private Function FullKey(ByVal strKey As String) As String
            Return "Software\" & strKey
        End Function

    End Module
End Namespace
