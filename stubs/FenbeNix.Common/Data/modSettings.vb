' Stands in for the server names, addresses and passwords built into the maker's FenbeNix.Common: reads
' FenbeNix.settings (key=value lines, # comments) from the folder of FenbeNix.Common.dll.
Imports System.IO

Namespace FenbeNix.Common
    Friend Module modSettings

        Private mdicSettings As Dictionary(Of String, String)

        ' The value of a setting, or strDefault when the file or the key is missing.
        Friend Function GetSetting(ByVal strKey As String, Optional ByVal strDefault As String = "") As String
            If mdicSettings Is Nothing Then mdicSettings = ReadSettings()
            Dim strValue As String = Nothing
            If mdicSettings.TryGetValue(strKey, strValue) Then Return strValue
            Return strDefault
        End Function

        Private Function ReadSettings() As Dictionary(Of String, String)
            Dim dic As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim strFile As String = FindSettingsFile()
            If strFile = "" Then Return dic
            For Each strLine As String In File.ReadAllLines(strFile)
                Dim strTrim As String = strLine.Trim()
                If strTrim = "" OrElse strTrim.StartsWith("#") Then Continue For
                Dim i As Integer = strTrim.IndexOf("="c)
                If i > 0 Then dic(strTrim.Substring(0, i).Trim()) = strTrim.Substring(i + 1).Trim()
            Next
            Return dic
        End Function

        ' Beside the dll; a test runner may load a shadow copy, so the original location is tried first.
        Private Function FindSettingsFile() As String
            Dim asm = GetType(modSettings).Assembly
            Dim lstFolders As New List(Of String)
            Try
                lstFolders.Add(Path.GetDirectoryName(New Uri(asm.CodeBase).LocalPath))
            Catch ex As Exception
            End Try
            lstFolders.Add(Path.GetDirectoryName(asm.Location))
            lstFolders.Add(AppDomain.CurrentDomain.BaseDirectory)
            For Each strFolder As String In lstFolders
                Dim strFile As String = Path.Combine(strFolder, "FenbeNix.settings")
                If File.Exists(strFile) Then Return strFile
            Next
            Return ""
        End Function

    End Module
End Namespace
