Imports System.Security.Cryptography
Imports System.Text

Namespace Core
    ''' <summary>
    ''' TripleDES encryption of short texts (the stored password) with a key derived from a word.
    ''' </summary>
    Public NotInheritable Class Simple3Des
        Private ReadOnly TripleDes As New TripleDESCryptoServiceProvider

        Public Sub New(aKey As String)
            ' KeySize is in bits (192 by default for TripleDES), so the key is the first 24 bytes
            ' of the word's SHA-256 hash.
            TripleDes.Key = Hash(aKey, TripleDes.KeySize \ 8)
            ' BlockSize is 64 bits, so the IV is the first 8 bytes of the same hash. A given word
            ' therefore always gives the same key and IV.
            TripleDes.IV = Hash(aKey, TripleDes.BlockSize \ 8)
        End Sub

        Private Shared Function Hash(aKey As String, aLength As Integer) As Byte()
            Using sha As New SHA256Managed
                Dim result(aLength - 1) As Byte
                ' A null word is hashed as an empty one. The 32-byte hash always covers the 24 or
                ' 8 bytes copied.
                Array.Copy(sha.ComputeHash(Encoding.Unicode.GetBytes(If(aKey, ""))), result, aLength)
                Return result
            End Using
        End Function

        Public Function EncryptData(aText As String) As String
            Dim bytes = Encoding.Unicode.GetBytes(If(aText, ""))
            ' Each call makes a new encryptor. The result is Base64 text of the padded ciphertext
            ' of the UTF-16 bytes.
            Return Convert.ToBase64String(TripleDes.CreateEncryptor().TransformFinalBlock(bytes, 0, bytes.Length))
        End Function

        Public Function DecryptData(aEncrypted As String) As String
            ' Null or empty input gives "" without decrypting. Text that is not Base64, or was
            ' made with another word, throws.
            If String.IsNullOrEmpty(aEncrypted) Then Return ""
            Dim bytes = Convert.FromBase64String(aEncrypted)
            Return Encoding.Unicode.GetString(TripleDes.CreateDecryptor().TransformFinalBlock(bytes, 0, bytes.Length))
        End Function
    End Class
End Namespace
