Imports System.Security.Cryptography
Imports System.Text

' The callers import this namespace by its bare name (Imports crypto), and Imports names are read
' from the global namespace, so it sits outside the root namespace.
Namespace Global.crypto

    ''' <summary>
    ''' Reversible encryption of the stored account and mailbox passwords and of the SMTPRouter
    ''' check sum: Triple DES under the program's fixed key, carried as Base64 text. The empty
    ''' string stays empty both ways.
    ''' </summary>
    Public Class CryptoUtil

        Private Shared ReadOnly Key() As Byte = New MD5CryptoServiceProvider().ComputeHash(Encoding.ASCII.GetBytes("(BELVODEX) stored values"))
        Private Shared ReadOnly IV() As Byte = {66, 69, 76, 86, 79, 68, 69, 88}

        Public Shared Function Encrypt(ByVal text As String) As String
            If text & "" = "" Then Return ""
            Dim data() As Byte = Encoding.UTF8.GetBytes(text)
            Return Convert.ToBase64String(Transform(data, True))
        End Function

        ''' <summary>
        ''' Text that is not the output of Encrypt throws (FormatException or
        ''' CryptographicException).
        ''' </summary>
        Public Shared Function Decrypt(ByVal text As String) As String
            If text & "" = "" Then Return ""
            Return Encoding.UTF8.GetString(Transform(Convert.FromBase64String(text), False))
        End Function

        Private Shared Function Transform(ByVal data() As Byte, ByVal encrypting As Boolean) As Byte()
            Dim des As New TripleDESCryptoServiceProvider
            des.Key = Key
            des.IV = IV
            Dim transformer As ICryptoTransform
            If encrypting Then
                transformer = des.CreateEncryptor()
            Else
                transformer = des.CreateDecryptor()
            End If
            Return transformer.TransformFinalBlock(data, 0, data.Length)
        End Function

    End Class

End Namespace
