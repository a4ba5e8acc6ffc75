Imports System.Text
Imports System.Security.Cryptography

''' <summary>
''' Encrypts ASCII text with Triple DES in ECB mode and returns it as Base64, using the MD5 hash of
''' a key string as the 16-byte key; nDecrypt reverses this. Both methods share one provider and set
''' its Key and Mode before each use.
''' </summary>
Public Class EncDecrt

    Private Shared crptr As TripleDESCryptoServiceProvider = New TripleDESCryptoServiceProvider
    Private Shared msHsr As MD5CryptoServiceProvider = New MD5CryptoServiceProvider

    Private Shared Function GetHash(ByVal key As String) As Byte()
        Return msHsr.ComputeHash(Encoding.ASCII.GetBytes(key))
    End Function

#Region "===================Standard Encrypt====================="

    Public Shared Function nEncrypt(stringToEncrypt As String, key As String) As String
        crptr.Key = GetHash(key)
        crptr.Mode = CipherMode.ECB

        ' Characters outside ASCII become question marks here, so they are lost on a round trip.
        Dim DataToEncrypt() As Byte = Encoding.ASCII.GetBytes(stringToEncrypt)
        Return Convert.ToBase64String(crptr.CreateEncryptor().TransformFinalBlock(DataToEncrypt, 0, DataToEncrypt.Length))

    End Function

    Private Shared Function nDecrypt(stringToDecrypt As String, key As String) As String
        Dim s = ""
        Try
            crptr.Key = GetHash(key)
            crptr.Mode = CipherMode.ECB


            Dim data As Byte() = Convert.FromBase64String(stringToDecrypt)
            s = Encoding.ASCII.GetString(crptr.CreateDecryptor().TransformFinalBlock(data, 0, data.Length))
        Catch ex As Exception
            s = ""
        End Try
        Return s

    End Function
#End Region

End Class
