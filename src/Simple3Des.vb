Imports System.Security.Cryptography

''' <summary>
''' TripleDES keyed from a SHA1 hash of the passphrase. The encrypted text is Base64.
''' </summary>
Public NotInheritable Class Simple3Des
    Private TripleDes As New TripleDESCryptoServiceProvider

    Public Sub New(ByVal key As String)
        ' KeySize is in bits, so \ 8 gives the byte length the key needs.
        TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
        ' The IV is the hash of the empty string, the same for every instance, so one passphrase
        ' and one plaintext always give the same Base64 text.
        TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
    End Sub

    ''' <summary>
    ''' Hashes the UTF-16 bytes of key; ReDim Preserve keeps the first length bytes of the 20-byte
    ''' SHA1 digest, adding zero bytes when length is larger.
    ''' </summary>
    Private Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()
        Dim hash() As Byte = New SHA1CryptoServiceProvider().ComputeHash(Text.Encoding.Unicode.GetBytes(key))
        ReDim Preserve hash(length - 1)
        Return hash
    End Function

    Public Function EncryptData(ByVal plaintext As String) As String
        Dim plaintextBytes() As Byte = Text.Encoding.Unicode.GetBytes(plaintext)
        Dim ms As New IO.MemoryStream
        Dim encStream As New CryptoStream(ms, TripleDes.CreateEncryptor(), CryptoStreamMode.Write)
        encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
        ' FlushFinalBlock writes the padded last block; without it ms would lack the final bytes.
        encStream.FlushFinalBlock()
        Return Convert.ToBase64String(ms.ToArray)
    End Function

    Public Function DecryptData(ByVal encryptedtext As String) As String
        Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)
        Dim ms As New IO.MemoryStream
        Dim decStream As New CryptoStream(ms, TripleDes.CreateDecryptor(), CryptoStreamMode.Write)
        decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
        ' A wrong passphrase or altered text usually fails here, on the padding, with a
        ' CryptographicException.
        decStream.FlushFinalBlock()
        Return Text.Encoding.Unicode.GetString(ms.ToArray)
    End Function
End Class
