' Stands in for the maker's FenbeNix.Net.ssFormServices: checking that a text box holds a number.
Imports System.Windows.Forms

Namespace FenbeNix.Net
    Public Module ssFormServices

        ' False (with a message when blnShowMessage, focusing the box when blnSetFocus) unless the text is a number;
        ' a blank box passes only when blnAllowBlank.
        Public Function CheckValidNumberInTextBox(ByVal txt As TextBox, ByVal strFieldName As String, ByVal strCaption As String, ByVal blnShowMessage As Boolean, ByVal blnSetFocus As Boolean, ByVal blnAllowBlank As Boolean) As Boolean
            Dim dbl As Double
            If txt.Text.Trim() = "" AndAlso blnAllowBlank Then Return True
            If Double.TryParse(txt.Text, dbl) Then Return True
            If blnShowMessage Then
                MessageBox.Show(strFieldName & " must be a number!", strCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If blnSetFocus Then
                txt.Focus()
                txt.SelectAll()
            End If
            Return False
        End Function

    End Module
End Namespace
