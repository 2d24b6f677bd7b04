Imports System.Security.Cryptography

''' <summary>
''' The symmetric cipher of the registration protocol: the client and the server share one key.
''' </summary>
Public Class Security
    Private Shared ReadOnly key() As Byte = System.Text.Encoding.ASCII.GetBytes("PWXP-registration-key-0123456789")
    Private Shared ReadOnly iv() As Byte = System.Text.Encoding.ASCII.GetBytes("PWXP-registr-iv!")

    Public Function SymEncrypt(ByVal data() As Byte) As Byte()
        Using aes As Aes = Aes.Create()
            Using encryptor As ICryptoTransform = aes.CreateEncryptor(key, iv)
                Return encryptor.TransformFinalBlock(data, 0, data.Length)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Decrypts the first count bytes of the buffer into text.
    ''' </summary>
    Public Function SymDecrypt(ByVal data() As Byte, ByVal count As Integer) As String
        Using aes As Aes = Aes.Create()
            Using decryptor As ICryptoTransform = aes.CreateDecryptor(key, iv)
                Return System.Text.Encoding.ASCII.GetString(decryptor.TransformFinalBlock(data, 0, count))
            End Using
        End Using
    End Function
End Class
