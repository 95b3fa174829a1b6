' Stands in for the maker's FenbeNix.Common.clsDreamExtDLLPosting: whether this program can post to the
' Dream version in use, from the setting SupportedDreamVersions (comma-separated version numbers) in
' FenbeNix.settings beside this library.
Imports System.IO
Imports System.Windows.Forms

Namespace FenbeNix.Common

    Public Module clsDreamExtDLLPosting

        ''' <summary>
        ''' True when the Dream version is one of the supported versions. When blnShowMessages and the version is
        ''' newer than every supported one, says so (this warning cannot be suppressed; the caller shows the others).
        ''' </summary>
        Public Function CanUserPostToDream(intDreamVersion As Integer, blnShowMessages As Boolean, blnFlag As Boolean,
                                           strAppTitle As String, strCaption As String, blnWarningsSuppressed As Boolean) As Boolean
            Dim lstVersions As New List(Of Integer)
            For Each strVersion As String In SupportedDreamVersions().Split(","c)
                Dim intVersion As Integer
                If Integer.TryParse(strVersion.Trim(), intVersion) Then lstVersions.Add(intVersion)
            Next

            If lstVersions.Contains(intDreamVersion) Then Return True

            If blnShowMessages AndAlso lstVersions.Count > 0 AndAlso intDreamVersion > lstVersions.Max() Then
                MessageBox.Show("Dream version " & intDreamVersion & " is newer than " & strAppTitle & " can post to (latest supported: " &
                                lstVersions.Max() & ").", strCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Return False
        End Function

        ' The value of SupportedDreamVersions=... in FenbeNix.settings, or "" when absent.
        Private Function SupportedDreamVersions() As String
            Dim strFile As String = Path.Combine(Path.GetDirectoryName(GetType(clsPostingOptions).Assembly.Location), "FenbeNix.settings")
            If Not File.Exists(strFile) Then Return ""
            For Each strLine As String In File.ReadAllLines(strFile)
                Dim intEquals As Integer = strLine.IndexOf("="c)
                If intEquals > 0 AndAlso strLine.Substring(0, intEquals).Trim() = "SupportedDreamVersions" Then Return strLine.Substring(intEquals + 1).Trim()
            Next
            Return ""
        End Function

    End Module

End Namespace
