Imports System
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography


<ComClass()> _
Public Class Crypto

    Public Overloads Function Encryptdata(ByVal ClearText As String) As String
        'Declare the password
        Dim Passkey As String = "<ENCRYPTION_PASSKEY>"
        Dim KeyLen As Integer = 24
        'Declare a space in memory to hold the key
        Dim KeyBytes(Passkey.Length) As Byte
        'hash the key into the memory space
        Dim hash As New System.Security.Cryptography.SHA1CryptoServiceProvider()
        Dim Key(KeyLen - 1) As Byte
        Dim IV As Byte() = {1, 2, 3, 4, 5, 6, 7, 8}
        Dim encoder As New System.Text.ASCIIEncoding()
        encoder.GetBytes(Passkey, 0, Passkey.Length, KeyBytes, 0)
        Dim data As Byte() = hash.ComputeHash(KeyBytes)
        For i As Integer = 0 To KeyLen - 1
            Key(i) = data(i Mod data.Length)
        Next
        Dim TripleDES As New System.Security.Cryptography.TripleDESCryptoServiceProvider()
        Dim EncryptorTransform As ICryptoTransform = TripleDES.CreateEncryptor(Key, IV)
        Dim memStream As New MemoryStream()
        Dim csEncrypt As New CryptoStream(memStream, EncryptorTransform, CryptoStreamMode.Write)
        'start Encryption by writing the data.
        Dim inData(Encoding.UTF8.GetByteCount(ClearText)) As Byte
        Encoding.UTF8.GetBytes(ClearText, 0, ClearText.Length, inData, 0)
        csEncrypt.Write(inData, 0, inData.Length)
        csEncrypt.FlushFinalBlock()
        memStream.Position = 0
        ' Read the Stream
        Dim outData(memStream.Length) As Byte
        memStream.Read(outData, 0, memStream.Length)
        'tidy up
        csEncrypt.Close()
        memStream.Close()
        'Convert to string
        Encryptdata = System.Convert.ToBase64String(outData)
    End Function

    Public Overloads Function DecryptData(ByVal CypherTexts As String) As String
        'Convert the string to an Array of bytes
        Dim inStream() As Byte
        inStream = Convert.FromBase64String(CypherTexts)
        'Declare a password
        Dim Passkey As String = "<ENCRYPTION_PASSKEY>"
        Dim KeyLen As Integer = 24
        'Declare a space in memory to hold the key
        Dim KeyBytes(Passkey.Length) As Byte
        'hash the key into the memory block
        Dim hash As New System.Security.Cryptography.SHA1CryptoServiceProvider()
        Dim encoder As New System.Text.ASCIIEncoding()
        encoder.GetBytes(Passkey, 0, Passkey.Length, KeyBytes, 0)
        Dim Key(KeyLen - 1) As Byte
        Dim IV As Byte() = {1, 2, 3, 4, 5, 6, 7, 8}
        Dim data As Byte() = hash.ComputeHash(KeyBytes)
        For i As Integer = 0 To KeyLen - 1
            Key(i) = data(i Mod data.Length)
        Next
        'Create a TripleDES object
        Dim TripleDES As New System.Security.Cryptography.TripleDESCryptoServiceProvider()
        'Set the TripleDES algorithm
        Dim DecryptorTransform As ICryptoTransform = TripleDES.CreateDecryptor(Key, IV)
        'start decryption 
        Dim memStream As New MemoryStream()
        Dim csDecrypt As New CryptoStream(memStream, DecryptorTransform, CryptoStreamMode.Write)
        csDecrypt.Write(inStream, 0, inStream.Length - 1)
        csDecrypt.FlushFinalBlock()
        ' Read the stream
        memStream.Position = 0
        Dim outStream(memStream.Length - 1) As Byte
        memStream.Read(outStream, 0, memStream.Length)
        'tidy up
        csDecrypt.Close()
        memStream.Close()
        'Convert the outStream to string
        DecryptData = Trim(Encoding.UTF8.GetString(outStream, 0, outStream.Length))
        'Remove the trailing null char.
        DecryptData = Left(DecryptData, Len(DecryptData) - 1)
    End Function
End Class 'end of the class
