Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Encrypts and decrypts text with TripleDES. The key is the SHA1 hash of the key string cut to 24
''' bytes, the IV the hash of "" cut to 8 bytes; encrypted text is Base64.
''' </summary>
Public NotInheritable Class Simple3Des
    Private ReadOnly TripleDes As New TripleDESCryptoServiceProvider

    Public Sub New(ByVal key As String)
        TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
        TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
    End Sub

    Private Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()
        Dim hash() As Byte = SHA1.Create().ComputeHash(Encoding.Unicode.GetBytes(If(key, "")))
        ReDim Preserve hash(length - 1)
        Return hash
    End Function

    Public Function EncryptData(ByVal plaintext As String) As String
        Dim bytes() As Byte = Encoding.Unicode.GetBytes(plaintext)
        Return Convert.ToBase64String(TripleDes.CreateEncryptor().TransformFinalBlock(bytes, 0, bytes.Length))
    End Function

    ''' <summary>An empty or missing value decrypts to "".</summary>
    Public Function DecryptData(ByVal encryptedtext As String) As String
        If String.IsNullOrEmpty(encryptedtext) Then Return ""
        Dim bytes() As Byte = Convert.FromBase64String(encryptedtext)
        Return Encoding.Unicode.GetString(TripleDes.CreateDecryptor().TransformFinalBlock(bytes, 0, bytes.Length))
    End Function
End Class
