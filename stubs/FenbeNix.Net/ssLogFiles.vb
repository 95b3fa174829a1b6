' Stands in for the maker's FenbeNix.Net.ssLogFiles: timestamped log lines.
Imports System.IO

Namespace FenbeNix.Net
    Public Module ssLogFiles

        ' Appends "yyyy-MM-dd HH:mm:ss  text" to the file, creating its folder when missing.
        Public Sub AddToFileWithTimestamp(ByVal strFileName As String, ByVal strText As String)
            Dim strFile As String = LocalPath(strFileName)
            Dim strFolder As String = Path.GetDirectoryName(strFile)
            If strFolder <> "" AndAlso Not Directory.Exists(strFolder) Then Directory.CreateDirectory(strFolder)
            File.AppendAllText(strFile, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & "  " & strText & Environment.NewLine)
        End Sub

    End Module
End Namespace
