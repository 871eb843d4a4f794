Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Encrypts and decrypts the texts that GesFine keeps crypted in its database (names, notes, passwords):
''' AES with a key and a vector derived from the two key strings, the result in Base64.
''' </summary>
Public Class EncryptData

    Private ReadOnly _abKey As Byte()
    Private ReadOnly _abIV As Byte()

    Public Sub New(ByVal stKey1 As String, ByVal stKey2 As String)
        Using oSha As SHA256 = SHA256.Create()
            _abKey = oSha.ComputeHash(Encoding.UTF8.GetBytes(If(stKey1, String.Empty)))
        End Using
        Using oMd5 As MD5 = MD5.Create()
            _abIV = oMd5.ComputeHash(Encoding.UTF8.GetBytes(If(stKey2, String.Empty)))
        End Using
    End Sub

    Public Function EncryptData(ByVal stText As String) As String
        If String.IsNullOrEmpty(stText) Then Return String.Empty
        Using oAes As Aes = Aes.Create()
            Using oEncryptor As ICryptoTransform = oAes.CreateEncryptor(_abKey, _abIV)
                Dim abData As Byte() = Encoding.UTF8.GetBytes(stText)
                Return Convert.ToBase64String(oEncryptor.TransformFinalBlock(abData, 0, abData.Length))
            End Using
        End Using
    End Function

    ''' <summary>The clear text, or String.Empty when stText is not a text crypted with these keys.</summary>
    Public Function DecryptData(ByVal stText As String) As String
        If String.IsNullOrEmpty(stText) Then Return String.Empty
        Try
            Dim abData As Byte() = Convert.FromBase64String(stText)
            Using oAes As Aes = Aes.Create()
                Using oDecryptor As ICryptoTransform = oAes.CreateDecryptor(_abKey, _abIV)
                    Return Encoding.UTF8.GetString(oDecryptor.TransformFinalBlock(abData, 0, abData.Length))
                End Using
            End Using
        Catch ex As FormatException
            Return String.Empty
        Catch ex As CryptographicException
            Return String.Empty
        End Try
    End Function

End Class
