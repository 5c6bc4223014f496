' Stand-in for the outside Cryptography library that server_manager.aspx.vb calls: symmetric
' encryption (AES) keyed by the constructor's key, Base64 text out. The LicenseKey is only kept
' as given.
Imports System
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace Cryptography

    Public Class CryptographyService
        Private ReadOnly _key As Byte()

        Public Property LicenseKey As String

        Public Sub New(ByVal key As String)
            Using sha As SHA256 = SHA256.Create()
                _key = sha.ComputeHash(Encoding.UTF8.GetBytes(key))
            End Using
        End Sub

        ' The random IV is written before the cipher text, so equal texts encrypt differently.
        Public Function Encrypt(ByVal text As String) As String
            Using aes As Aes = Aes.Create()
                aes.Key = _key
                aes.GenerateIV()
                Using output As New MemoryStream()
                    output.Write(aes.IV, 0, aes.IV.Length)
                    Using cs As New CryptoStream(output, aes.CreateEncryptor(), CryptoStreamMode.Write)
                        Dim data As Byte() = Encoding.UTF8.GetBytes(text)
                        cs.Write(data, 0, data.Length)
                    End Using
                    Return Convert.ToBase64String(output.ToArray())
                End Using
            End Using
        End Function

        Public Function Decrypt(ByVal text As String) As String
            Dim data As Byte() = Convert.FromBase64String(text)
            Using aes As Aes = Aes.Create()
                aes.Key = _key
                Dim iv(15) As Byte
                Array.Copy(data, iv, 16)
                aes.IV = iv
                Using cs As New CryptoStream(New MemoryStream(data, 16, data.Length - 16), aes.CreateDecryptor(), CryptoStreamMode.Read)
                    Using reader As New StreamReader(cs, Encoding.UTF8)
                        Return reader.ReadToEnd()
                    End Using
                End Using
            End Using
        End Function
    End Class

End Namespace
