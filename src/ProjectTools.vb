' Encryption of the query-string and gateway parameters. Every form is AES-256 (CBC, random IV
' in front) with a key from the EncryptionKey setting, written as hex so that it can travel in a
' URL as it is. The "102_" prefix that the pages put in front is removed before decrypting.
Imports System.Security.Cryptography
Imports System.Text

Public Class ProjectTools
    Private Shared Function GetKey(ByVal sKey As String) As Byte()
        If sKey = "" Then sKey = Utils.GetConfigKey("EncryptionKey", "")
        Using sha As SHA256 = SHA256.Create()
            Return sha.ComputeHash(Encoding.UTF8.GetBytes(sKey))
        End Using
    End Function

    Private Shared Function AesEncrypt(ByVal sText As String, ByVal sKey As String) As String
        Using aes As Aes = Aes.Create()
            aes.Key = GetKey(sKey)
            aes.GenerateIV()
            Dim data() As Byte = Encoding.UTF8.GetBytes(Utils.ObjectToString(sText))
            Dim cipher() As Byte = aes.CreateEncryptor().TransformFinalBlock(data, 0, data.Length)
            Return BitConverter.ToString(aes.IV.Concat(cipher).ToArray()).Replace("-", "")
        End Using
    End Function

    Private Shared Function AesDecrypt(ByVal sHex As String, ByVal sKey As String) As String
        Dim bytes(sHex.Length \ 2 - 1) As Byte
        For i As Integer = 0 To bytes.Length - 1
            bytes(i) = Convert.ToByte(sHex.Substring(i * 2, 2), 16)
        Next
        Using aes As Aes = Aes.Create()
            aes.Key = GetKey(sKey)
            aes.IV = bytes.Take(16).ToArray()
            Return Encoding.UTF8.GetString(aes.CreateDecryptor().TransformFinalBlock(bytes, 16, bytes.Length - 16))
        End Using
    End Function

    Public Shared Function Encrypt(ByVal sText As String, ByVal bUseKey As Boolean) As String
        Return AesEncrypt(sText, "")
    End Function

    ''' <summary>
    ''' The plain text of Encrypt's output; an empty or unreadable value gives "".
    ''' </summary>
    Public Shared Function Decrypt(ByVal sText As String, ByVal bUseKey As Boolean) As String
        Try
            Return AesDecrypt(Utils.ObjectToString(sText), "")
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Shared Function EncryptParamsDataByAES(ByVal sText As String, Optional ByVal sKey As String = "", Optional ByVal bUseKey As Boolean = True) As String
        Return AesEncrypt(sText, sKey)
    End Function

    Public Shared Function EncryptParamsDataByAES256(ByVal sText As String, ByVal sKey As String, ByVal bUseKey As Boolean) As String
        Return AesEncrypt(sText, sKey)
    End Function

    Public Shared Function EncryptParamsDataByAES_ZR(ByVal sText As String, ByVal sKey As String, ByVal bUseKey As Boolean) As String
        Return AesEncrypt(sText, sKey)
    End Function

    Public Shared Function DecryptParamsDataByAESZR(ByVal sText As String, ByVal sKey As String, ByVal bUseKey As Boolean) As String
        sText = Utils.ObjectToString(sText)
        If sText.StartsWith("102_") Then sText = sText.Substring(4)
        Try
            Return AesDecrypt(sText, sKey)
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Class
