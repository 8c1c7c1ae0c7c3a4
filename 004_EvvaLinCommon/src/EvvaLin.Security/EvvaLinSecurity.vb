Imports System.Security.Cryptography
Imports System.Text

Namespace EvvaLin.Security
    ''' <summary>
    ''' Symmetric encryption of short texts (saved passwords, web credentials, tunnel ids) with the
    ''' key given to the constructor: AES-256 in CBC mode, the key drawn from the key text by
    ''' SHA-256, a random IV in front of the cipher text, the whole as Base64. Decrypt with another
    ''' key does not give the text back.
    ''' </summary>
    Public Class EvvaLinSecurity
        Private ReadOnly m_Key As Byte()

        Public Sub New(key As String)
            Using sha As SHA256 = SHA256.Create()
                m_Key = sha.ComputeHash(Encoding.UTF8.GetBytes(If(key, "")))
            End Using
        End Sub

        Public Function Encrypt(plainText As String) As String
            Using aes As Aes = Aes.Create()
                aes.Key = m_Key
                aes.GenerateIV()
                Using enc As ICryptoTransform = aes.CreateEncryptor()
                    Dim data As Byte() = Encoding.UTF8.GetBytes(If(plainText, ""))
                    Dim cipher As Byte() = enc.TransformFinalBlock(data, 0, data.Length)
                    Dim result(aes.IV.Length + cipher.Length - 1) As Byte
                    Buffer.BlockCopy(aes.IV, 0, result, 0, aes.IV.Length)
                    Buffer.BlockCopy(cipher, 0, result, aes.IV.Length, cipher.Length)
                    Return Convert.ToBase64String(result)
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Throws CryptographicException when the text was not made with this key (the padding
        ''' does not check out) and FormatException when it is no Base64.
        ''' </summary>
        Public Function Decrypt(cipherText As String) As String
            Dim data As Byte() = Convert.FromBase64String(If(cipherText, ""))
            Using aes As Aes = Aes.Create()
                aes.Key = m_Key
                Dim iv(aes.BlockSize \ 8 - 1) As Byte
                If data.Length < iv.Length Then Throw New CryptographicException("The encrypted text is too short.")
                Buffer.BlockCopy(data, 0, iv, 0, iv.Length)
                aes.IV = iv
                Using dec As ICryptoTransform = aes.CreateDecryptor()
                    Dim plain As Byte() = dec.TransformFinalBlock(data, iv.Length, data.Length - iv.Length)
                    Return Encoding.UTF8.GetString(plain)
                End Using
            End Using
        End Function
    End Class
End Namespace

Namespace EvvaLinCommon
    ''' <summary>
    ''' Encryption of stored field values (extra data fields, SNMP access strings, contact mail
    ''' passwords) with a pass phrase; the empty arguments of the callers are salt and IV slots
    ''' that stay empty here: EvvaLinSecurity makes its own IV for each value.
    ''' </summary>
    Public NotInheritable Class EvvaLinHash
        Private Const DefaultPassPhrase As String = "EvvaLinHash"

        Private Sub New()
        End Sub

        Public Shared Function Encrypt(plainText As String, Optional salt As String = "", Optional initVector As String = "", Optional passPhrase As String = DefaultPassPhrase) As String
            Return New EvvaLin.Security.EvvaLinSecurity(passPhrase & salt).Encrypt(plainText)
        End Function

        ''' <summary>
        ''' A value that is not an encrypted text (stored before it was encrypted, or empty) comes
        ''' back as it is.
        ''' </summary>
        Public Shared Function Decrypt(cipherText As String, Optional salt As String = "", Optional passPhrase As String = DefaultPassPhrase) As String
            If String.IsNullOrEmpty(cipherText) Then Return ""
            Try
                Return New EvvaLin.Security.EvvaLinSecurity(passPhrase & salt).Decrypt(cipherText)
            Catch ex As FormatException
                Return cipherText
            Catch ex As System.Security.Cryptography.CryptographicException
                Return cipherText
            End Try
        End Function
    End Class
End Namespace
