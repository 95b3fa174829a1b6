' Stands in for the maker's FenbeNix.Net.ssRegex: e-mail address check.
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace FenbeNix.Net
    Public Module ssRegex

        Private ReadOnly mrxEmail As New Regex("^[A-Za-z0-9._%+'-]+@[A-Za-z0-9-]+(\.[A-Za-z0-9-]+)*\.[A-Za-z]{2,}$")

        ' True when the text holds 1 to intMaxAddresses valid addresses separated by ";".
        Public Function ssRegexTestEmailAddress(ByVal strAddress As String, ByVal intMaxAddresses As Integer, ByVal blnShowMessage As Boolean) As Boolean
            Dim parts As String() = strAddress.Split(";"c)
            Dim blnOK As Boolean = parts.Length <= intMaxAddresses
            For Each strPart As String In parts
                If Not mrxEmail.IsMatch(strPart.Trim()) Then blnOK = False
            Next
            If Not blnOK AndAlso blnShowMessage Then
                MessageBox.Show("'" & strAddress & "' is not a valid email address.", "Email", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return blnOK
        End Function

    End Module
End Namespace
