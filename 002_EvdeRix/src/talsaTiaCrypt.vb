Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

Public Class talsaTiaCrypt

    ' provide a random initial vector
    ' to reduce the risk of a crypting the same string
    ' twice and getting teh same result for each run
    Private Shared m_IVector As Byte() = _
        {&H12, &H44, &H16, &HEE, _
         &H88, &H15, &HDD, &H41, _
         &H99, &H5, &HC4, &H1B, _
         &H56, &H7, &H17, &H13}

    ' static method to generate a key based
    ' on a specified key value. In this case
    ' a pre-set hard-coded key string:

    Private Shared Function GenerateKey() As Byte()

        Dim ascii As New ASCIIEncoding()

        Dim sha1 As New SHA1CryptoServiceProvider()

        Dim sharedKey(15) As Byte
        Dim hash As Byte() = Nothing
        Dim i As Integer = 0
        Dim key As String = ""

        key = DecodeHardCodedKey()

        ascii.GetBytes(key, 0, key.Length, sharedKey, 0)
        hash = sha1.ComputeHash(sharedKey)

        'Get only the required key bytes 
        For i = 0 To key.Length - 1
            sharedKey(i) = hash(i)
        Next i

        Return sharedKey
    End Function

    Private Shared Function DecodeHardCodedKey() As String

        Dim ascii As New ASCIIEncoding()
        Dim arrHardCodedKey As Byte() = ascii.GetBytes("bHFiTzlTSEVmaEVvZDdJRQ==")
        Dim base64EncodedData(15) As Byte
        base64EncodedData = Convert.FromBase64String(ascii.GetString(arrHardCodedKey))
        Return ascii.GetString(base64EncodedData)
    End Function

    Public Shared Function Encrypt(ByVal strToEncrypt As String) As String
        Dim key As Byte() = GenerateKey()
        Dim encryptor As ICryptoTransform = New TripleDESCryptoServiceProvider().CreateEncryptor(key, m_IVector)
        Dim byteStream As New MemoryStream()
        Dim encryptStream As New CryptoStream(byteStream, encryptor, CryptoStreamMode.Write)
        Dim ascii As New ASCIIEncoding()
        Dim cryptedBytes As Byte() = ascii.GetBytes(strToEncrypt)
        encryptStream.Write(cryptedBytes, 0, cryptedBytes.Length)
        encryptStream.FlushFinalBlock()
        Return Convert.ToBase64String(byteStream.ToArray())
    End Function

    Public Shared Function Decrypt(ByVal strToDecrypt As String) As String
        Dim key As Byte() = GenerateKey()

        Dim decryptor As New TripleDESCryptoServiceProvider()
        Dim byteStream As Byte() = Convert.FromBase64String(strToDecrypt)
        Dim decryptBytes As Integer = 0

        Dim ascii As New ASCIIEncoding()

        ' initialize the transform interface:
        Dim cryptoTransform As ICryptoTransform = decryptor.CreateDecryptor(key, m_IVector)
        ' create the necessary streams:
        Dim encryptedStream As New MemoryStream(byteStream)
        Dim decryptStream As New CryptoStream(encryptedStream, cryptoTransform, CryptoStreamMode.Read)

        ' do the actual decryption:
        decryptBytes = decryptStream.Read(byteStream, 0, byteStream.Length)
        Array.Resize(byteStream, decryptBytes)

        ' if all is well, then we should have a valid ASCII string.
        Return ascii.GetString(byteStream)
    End Function

End Class
