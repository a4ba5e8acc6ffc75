Imports System.IO
Imports System.Security.Cryptography

''' <summary>
''' Encrypt and Decrypt are inverses when given the same key: the text is UTF-8 encoded, transformed
''' with DES, and carried as a Base64 string.
''' </summary>
Public Class CODEC

    Public Shared Function Encrypt(ByVal strText As String, ByVal strEncrKey As String) As String
        Dim byKey() As Byte = {}
        Dim IV() As Byte = {&H1, &H2, &H3, &H4, &H5, &H6, &H7, &H8}
        Try
            ' Only the first 8 characters of the key are used, and their UTF-8 bytes must come to
            ' the 8 bytes DES needs, so a shorter key or one with multi-byte characters throws.
            byKey = System.Text.Encoding.UTF8.GetBytes(Left(strEncrKey, 8))
            Dim des As New DESCryptoServiceProvider()
            Dim inputByteArray() As Byte = System.Text.Encoding.UTF8.GetBytes(strText)
            Dim ms As New MemoryStream()
            Dim cs As New CryptoStream(ms, des.CreateEncryptor(byKey, IV), CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            ' This writes the padded last block, so 5 input bytes become one 8-byte block and 12
            ' Base64 characters.
            cs.FlushFinalBlock()
            Return Convert.ToBase64String(ms.ToArray())
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Shared Function Decrypt(ByVal strText As String, ByVal sDecrKey As String) As String
        Dim byKey() As Byte = {}
        Dim IV() As Byte = {&H1, &H2, &H3, &H4, &H5, &H6, &H7, &H8}
        Dim inputByteArray(strText.Length) As Byte
        Try
            byKey = System.Text.Encoding.UTF8.GetBytes(Left(sDecrKey, 8))
            Dim des As New DESCryptoServiceProvider()
            ' The input must be Base64 produced by Encrypt; bad Base64 or a different key makes
            ' decoding or the final flush throw.
            inputByteArray = Convert.FromBase64String(strText)
            Dim ms As New MemoryStream()
            Dim cs As New CryptoStream(ms, des.CreateDecryptor(byKey, IV), CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            cs.FlushFinalBlock()
            Dim encoding As System.Text.Encoding = System.Text.Encoding.UTF8
            ' UTF-8 mirrors the encoding used by Encrypt.
            Return encoding.GetString(ms.ToArray())
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
