''' <summary>
''' The class turns strings into Base64 DES ciphertext and back, using the provider's default mode
''' and padding. Encrypt goes UTF-8 bytes, then DES, then Base64. Decrypt reverses that: Base64,
''' then DES, then UTF-8. Both rebuild the shared key from the first eight characters of stringKey
''' on every call and use the same shared IV, so Decrypt restores what Encrypt produced. Any
''' exception yields an empty string.
''' </summary>
Public Class clsCryptography
    Private Shared key() As Byte = {}
    Private Shared IV() As Byte = {1, 2, 3, 4, 5, 6, 7, 8}

    Private Shared stringKey As String = "CHANGE_ME_KEY"

    Public Shared Function Encrypt(ByVal text As String) As String
        Try
            ' stringKey needs at least eight characters that encode to exactly eight bytes, the
            ' DES key length; otherwise Encrypt returns String.Empty.
            key = System.Text.Encoding.UTF8.GetBytes(stringKey.Substring(0, 8))

            Dim des As New System.Security.Cryptography.DESCryptoServiceProvider()
            Dim inputByteArray() As Byte
            inputByteArray = System.Text.Encoding.UTF8.GetBytes(text)

            Dim ms As New System.IO.MemoryStream()
            Dim cs As New System.Security.Cryptography.CryptoStream(ms, des.CreateEncryptor(key, IV), System.Security.Cryptography.CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            ' FlushFinalBlock writes the padded last block; without it the stream would miss the
            ' final bytes.
            cs.FlushFinalBlock()
            Return Convert.ToBase64String(ms.ToArray())
        Catch ex As Exception
        End Try
        Return String.Empty
    End Function 'Encrypt

    Public Shared Function Decrypt(ByVal text As String) As String
        Try
            ' The input "0" is treated as no value and returns String.Empty.
            If text <> "0" Then
                key = System.Text.Encoding.UTF8.GetBytes(stringKey.Substring(0, 8))

                Dim des As New System.Security.Cryptography.DESCryptoServiceProvider()
                Dim inputByteArray() As Byte
                inputByteArray = Convert.FromBase64String(text)

                Dim ms As New System.IO.MemoryStream()
                Dim cs As New System.Security.Cryptography.CryptoStream(ms, des.CreateDecryptor(key, IV), System.Security.Cryptography.CryptoStreamMode.Write)
                cs.Write(inputByteArray, 0, inputByteArray.Length)
                cs.FlushFinalBlock()
                Return System.Text.Encoding.UTF8.GetString(ms.ToArray())
            End If
        Catch ex As Exception
        End Try
        Return String.Empty
    End Function 'Decrypt
End Class
