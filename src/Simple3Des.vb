Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Triple-DES encryption of strings with a key that the program holds; the password in each
''' connection's config.ini is stored so, as Base64 text.
''' </summary>
Public NotInheritable Class Simple3Des
    Private tripleDes As New TripleDESCryptoServiceProvider

    Public Sub New(ByVal key As String)
        ' The key and IV are taken from SHA1 hashes of the key text.
        tripleDes.Key = TruncateHash(key, tripleDes.KeySize \ 8)
        tripleDes.IV = TruncateHash("", tripleDes.BlockSize \ 8)
    End Sub

    Private Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()
        Dim hash As Byte() = New SHA1CryptoServiceProvider().ComputeHash(Encoding.Unicode.GetBytes(key))
        ReDim Preserve hash(length - 1)
        Return hash
    End Function

    Public Function EncryptData(ByVal plaintext As String) As String
        Dim ms As New MemoryStream
        Dim encStream As New CryptoStream(ms, tripleDes.CreateEncryptor(), CryptoStreamMode.Write)
        Dim plaintextBytes As Byte() = Encoding.Unicode.GetBytes(plaintext)
        encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
        encStream.FlushFinalBlock()
        Return Convert.ToBase64String(ms.ToArray)
    End Function

    Public Function DecryptData(ByVal encryptedtext As String) As String
        Dim ms As New MemoryStream
        Dim decStream As New CryptoStream(ms, tripleDes.CreateDecryptor(), CryptoStreamMode.Write)
        Dim encryptedBytes As Byte() = Convert.FromBase64String(encryptedtext)
        decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
        decStream.FlushFinalBlock()
        Return Encoding.Unicode.GetString(ms.ToArray)
    End Function
End Class
