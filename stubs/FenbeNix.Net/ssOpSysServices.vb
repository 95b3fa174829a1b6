' Stands in for the maker's FenbeNix.Net.ssOpSysServices: windows, user name, special folders and shell open.
Imports System.IO
Imports System.Windows.Forms

Namespace FenbeNix.Net
    Public Module ssOpSysServices

        ' Activates the open form whose Name matches (the Excel stand-in's window is named "EXCEL").
        Public Sub ssBringWindowToFront(ByVal processName As String)
            For Each frm As Form In Application.OpenForms
                If String.Equals(frm.Name, processName, StringComparison.OrdinalIgnoreCase) Then
                    If frm.WindowState = FormWindowState.Minimized Then frm.WindowState = FormWindowState.Normal
                    frm.Activate()
                    Exit Sub
                End If
            Next
        End Sub

        Public Function ssFolderMyDocuments(ByVal blnCreateIfMissing As Boolean) As String
            Dim strFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            If blnCreateIfMissing AndAlso Not Directory.Exists(strFolder) Then Directory.CreateDirectory(strFolder)
            Return strFolder
        End Function

        Public Function GetDomainUserName() As String
            Return Environment.UserDomainName & "\" & Environment.UserName
        End Function

        ' The add-in's log folder, under the user's local application data; created when missing.
        Public Function ssFolderMyLogFiles() As String
            Dim strFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "AddInLogs")
            If Not Directory.Exists(strFolder) Then Directory.CreateDirectory(strFolder)
            Return strFolder
        End Function

        ' Opens a file or address with the program the system uses for it.
        Public Sub ssShellOpen(ByVal strPath As String)
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                Process.Start(New ProcessStartInfo("xdg-open", """" & LocalPath(strPath) & """") With {.UseShellExecute = False})
            Else
                Process.Start(New ProcessStartInfo(strPath) With {.UseShellExecute = True})
            End If
        End Sub

        ' The user's temporary folder, ending with a path separator.
        Public Function ssFolderUserTemp() As String
            Dim strFolder As String = Path.GetTempPath()
            If Not strFolder.EndsWith(Path.DirectorySeparatorChar) Then strFolder &= Path.DirectorySeparatorChar
            Return strFolder
        End Function

        Public Function ssFolderExists(ByVal strPath As String) As Boolean
            Return Directory.Exists(LocalPath(strPath))
        End Function

        Public Sub ssAddFolder(ByVal strPath As String)
            Directory.CreateDirectory(LocalPath(strPath))
        End Sub

        ' The add-in joins paths with "\"; off Windows that becomes the local separator.
        Friend Function LocalPath(ByVal strPath As String) As String
            If Path.DirectorySeparatorChar = "\"c Then Return strPath
            Return strPath.Replace("\"c, Path.DirectorySeparatorChar)
        End Function

    End Module
End Namespace
