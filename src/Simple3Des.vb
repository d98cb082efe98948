Imports System.Security.Cryptography
Imports System.IO
Imports System.Text

''' <summary>
''' Key and IV are set once in the constructor, so every EncryptData and DecryptData call on one
''' instance uses the same pair, and data only decrypts with an instance built from the same key
''' string.
''' </summary>
Public NotInheritable Class Simple3Des
    Private TripleDesProvider As New TripleDESCryptoServiceProvider

    ''' <summary>
    ''' Hashes the UTF-16 bytes of the string with SHA-1 and resizes the 20-byte digest to length; a
    ''' longer length gets zero bytes at the end, a shorter one cuts the digest.
    ''' </summary>
    Private Function TruncateHash(ByVal key As String, ByVal length As Int32) As Byte()
        Dim hash As Byte()
        Dim keyBytes As Byte()
        Dim hasher As New SHA1CryptoServiceProvider
        keyBytes = UnicodeEncoding.Unicode.GetBytes(key)
        hash = hasher.ComputeHash(keyBytes)
        ReDim Preserve hash(length - 1)
        Return (hash)
    End Function

    Sub New(ByVal key As String)
        MyBase.New()

        ' KeySize is in bits, so the divide by 8 gives the key length in bytes the provider
        ' accepts.
        TripleDesProvider.Key = TruncateHash(key, TripleDesProvider.KeySize \ 8)
        TripleDesProvider.IV = TruncateHash("", TripleDesProvider.BlockSize \ 8)
    End Sub

    Public Function EncryptData(ByVal plaintextbytes() As Byte) As Byte()
        Dim ms As New System.IO.MemoryStream()
        Dim encStream As New CryptoStream(ms, TripleDesProvider.CreateEncryptor(), System.Security.Cryptography.CryptoStreamMode.Write)
        encStream.Write(plaintextbytes, 0, plaintextbytes.Length)
        ' Writes the padded last block; without it the output would miss its final block.
        encStream.FlushFinalBlock()
        Return ms.ToArray
    End Function

    Public Function DecryptData(ByVal encryptedbytes() As Byte) As Byte()
        Dim ms As New System.IO.MemoryStream()
        Dim decStream As New CryptoStream(ms, TripleDesProvider.CreateDecryptor(), System.Security.Cryptography.CryptoStreamMode.Write)
        decStream.Write(encryptedbytes, 0, encryptedbytes.Length)
        ' Removes the padding from the last block and throws a CryptographicException if the key
        ' or the data does not match.
        decStream.FlushFinalBlock()
        Return ms.ToArray
    End Function
End Class
