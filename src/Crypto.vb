Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Encrypts text into Base64 text and back, with a symmetric provider and a key given as text.
''' Decrypt throws on Nothing and on text that Encrypt did not make with that key.
''' </summary>
Public Class Crypto
    Public Enum Providers
        DES
    End Enum

    Private m_provider As SymmetricAlgorithm

    Public Sub New(ByVal provider As Providers)
        Select Case provider
            Case Providers.DES
                m_provider = New DESCryptoServiceProvider()
        End Select
    End Sub

    Public Function Encrypt(ByVal text As String, ByVal key As String) As String
        Dim data As Byte() = Encoding.UTF8.GetBytes(text)
        Using transform As ICryptoTransform = CreateTransform(key, True)
            Return Convert.ToBase64String(transform.TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function

    Public Function Decrypt(ByVal text As String, ByVal key As String) As String
        Dim data As Byte() = Convert.FromBase64String(text)
        Using transform As ICryptoTransform = CreateTransform(key, False)
            Return Encoding.UTF8.GetString(transform.TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function

    ' The key and the initialisation vector are the two halves of the MD5 hash of the key text.
    Private Function CreateTransform(ByVal key As String, ByVal encrypting As Boolean) As ICryptoTransform
        Dim hash As Byte()
        Using md5Hash As MD5 = MD5.Create()
            hash = md5Hash.ComputeHash(Encoding.UTF8.GetBytes(key))
        End Using
        Dim size As Integer = m_provider.BlockSize \ 8
        Dim keyBytes As Byte() = hash.Take(size).ToArray()
        Dim iv As Byte() = hash.Skip(size).Take(size).ToArray()
        If encrypting Then
            Return m_provider.CreateEncryptor(keyBytes, iv)
        End If
        Return m_provider.CreateDecryptor(keyBytes, iv)
    End Function
End Class
