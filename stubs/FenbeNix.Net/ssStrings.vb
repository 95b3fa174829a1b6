' Stands in for the maker's FenbeNix.Net.ssStrings: string helpers and the reversible encryption of saved passwords.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace FenbeNix.Net
    Public Module ssStrings

        ' The text after the first occurrence of strChar (the whole text when it is absent).
        Public Function ssRightOfChar(ByVal strText As String, ByVal strChar As String) As String
            Dim i As Integer = strText.IndexOf(strChar, StringComparison.Ordinal)
            If i < 0 Then Return strText
            Return strText.Substring(i + strChar.Length)
        End Function

        ' The text before the first occurrence of strChar (the whole text when it is absent).
        Public Function ssLeftOfChar(ByVal strText As String, ByVal strChar As String) As String
            Dim i As Integer = strText.IndexOf(strChar, StringComparison.Ordinal)
            If i < 0 Then Return strText
            Return strText.Substring(0, i)
        End Function

        Public Function ssRepeatString(ByVal strText As String, ByVal intCount As Integer) As String
            Dim sb As New StringBuilder()
            For i As Integer = 1 To intCount
                sb.Append(strText)
            Next
            Return sb.ToString()
        End Function

        ' This replacement's own fixed key (used for saved passwords and sheet protection).
        Public Function ssEncryptionKey() As String
            Return "DataMining-StandIn-Key-1"
        End Function

        ' AES-256 (key = SHA-256 of strKey), random IV in front of the cipher text, as Base64.
        Public Function ssNetEncrypt(ByVal strPlainText As String, ByVal strKey As String) As String
            If String.IsNullOrEmpty(strPlainText) Then Return ""
            Using aes As Aes = Aes.Create()
                aes.Key = DeriveKey(strKey)
                aes.GenerateIV()
                Using ms As New MemoryStream()
                    ms.Write(aes.IV, 0, aes.IV.Length)
                    Using cs As New CryptoStream(ms, aes.CreateEncryptor(), CryptoStreamMode.Write)
                        Dim bytes As Byte() = Encoding.UTF8.GetBytes(strPlainText)
                        cs.Write(bytes, 0, bytes.Length)
                    End Using
                    Return Convert.ToBase64String(ms.ToArray())
                End Using
            End Using
        End Function

        ' Reverses ssNetEncrypt; "" (or text that is not this key's cipher text) gives "".
        Public Function ssNetDecrypt(ByVal strCipherText As String, ByVal strKey As String) As String
            If String.IsNullOrEmpty(strCipherText) Then Return ""
            Try
                Dim data As Byte() = Convert.FromBase64String(strCipherText)
                Using aes As Aes = Aes.Create()
                    aes.Key = DeriveKey(strKey)
                    Dim iv(15) As Byte
                    Array.Copy(data, iv, 16)
                    aes.IV = iv
                    Using dec As ICryptoTransform = aes.CreateDecryptor()
                        Dim plain As Byte() = dec.TransformFinalBlock(data, 16, data.Length - 16)
                        Return Encoding.UTF8.GetString(plain)
                    End Using
                End Using
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is CryptographicException OrElse TypeOf ex Is ArgumentException
                Return ""
            End Try
        End Function

        Private Function DeriveKey(ByVal strKey As String) As Byte()
            Using sha As SHA256 = SHA256.Create()
                Return sha.ComputeHash(Encoding.UTF8.GetBytes(strKey))
            End Using
        End Function

    End Module
End Namespace
