' Encrypts and decrypts strings with TripleDES and returns the ciphertext as Base64. The
' constructor derives the key from a SHA-1 hash of the given string and the IV from a constant
' input, so two instances built with the same key string interoperate. Both directions use UTF-16
' (Encoding.Unicode), and empty input returns an empty string without using the cipher.
Imports System.Security.Cryptography
Namespace ePDMGatewaySolidworks2014
    Friend NotInheritable Class Simple3Des
        Private TripleDes As New TripleDESCryptoServiceProvider

        Public Sub New(ByVal key As String)
            ' With the provider's default 192-bit key and 64-bit block, this requests 24 and 8
            ' bytes from a 20-byte SHA-1 hash.
            TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
            TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
        End Sub

        Friend Function DecryptData(ByVal encryptedtext As String) As String
            If encryptedtext <> "" Then
                Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)
                Dim ms As New System.IO.MemoryStream
                Dim decStream As New CryptoStream(ms, TripleDes.CreateDecryptor(), CryptoStreamMode.Write)
                decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
                ' This processes the last block and removes the padding. A wrong key or corrupt
                ' data raises an exception here that reaches the caller, because nothing in this
                ' class catches it.
                decStream.FlushFinalBlock()
                Return System.Text.Encoding.Unicode.GetString(ms.ToArray)
            Else
                Return ""
            End If
        End Function

        Friend Function EncryptData(ByVal plaintext As String) As String
            If plaintext <> "" Then
                Dim plaintextBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(plaintext)
                Dim ms As New System.IO.MemoryStream
                Dim encStream As New CryptoStream(ms, TripleDes.CreateEncryptor(), CryptoStreamMode.Write)
                encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
                ' Without this call, the final padded block would never be written into ms.
                encStream.FlushFinalBlock()
                Return Convert.ToBase64String(ms.ToArray)
            Else
                Return ""
            End If
        End Function

        Friend Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()
            Dim sha1 As New SHA1CryptoServiceProvider
            Dim keyBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(key)
            Dim hash() As Byte = sha1.ComputeHash(keyBytes)
            ' Resizes to exactly length bytes. For 24, the 20 hash bytes gain 4 trailing zero
            ' bytes; for 8, only the first 8 are kept.
            ReDim Preserve hash(length - 1)
            Return hash
        End Function
    End Class
End Namespace
