''' <summary>
''' Checks signed messages and encrypts text with one RSA public key embedded as XML, which holds
''' only a modulus and an exponent. Each function builds its own provider from that XML and works on
''' the UTF-16 bytes of the text. Neither lets an exception escape: failure is reported as False or
''' Nothing.
''' </summary>
Module RSAc

    Public Function VerifySignature(ByVal message As String) As Boolean
        Try
            Dim keyLength As Integer

            ' The first five characters are a decimal length, converted implicitly to Integer; a
            ' non-numeric prefix throws, and the function then returns False.
            keyLength = message.Substring(0, 5)

            ' The layout is length, then data, then Base64 signature: for "00003abcSIG==",
            ' keyLength is 3, the data is "abc" and the signature starts at index 8.
            Dim SignedData() As Byte = _
              Convert.FromBase64String(message.Substring(keyLength + 5))
            ' The signature must have been made over the UTF-16 bytes of the data, so "abc" is
            ' hashed with SHA1 as six bytes.
            Dim DataToVerify() As Byte = _
              New System.Text.UnicodeEncoding().GetBytes(message.Substring(5, keyLength))
            Dim RSAalg As New System.Security.Cryptography.RSACryptoServiceProvider(0)

            RSAalg.FromXmlString("<RSAKeyValue><Modulus>pke4rgW5w54wUKibsbrQeLZsGPDl832n7ozYGm2ApNvoi4VyKVI9lf0CZc8kluaz/eG9ZbxT2hkB2DMzWcSfEwAd1lryhC6udk8ZlJQ0FDZ4fm7B0tQN/GcFIm2RgSi8dz045TidtOtrTxjSqVIEG4veX0Yt6F63TFMEGL+b75aTjaJrg6RMXW8u0GUz5nAYs929u8OffSDl+VQSL9z45kTT5rKCuiUjQ9nWAUonXjnQ7W2xWWhL9128PPGZiQhIa/7lS69/tVU+CaEluBmDzQR6NaYzMl64x+Run40RTKMD7m8xllSaz6EwlkteetSqpJrTVv0mKpNChjccBfX41vJNtGKRmnkEYHFQ1PaFOHMQ1zO8vyg3RqqjUcZGfXu7DRFN48ZTtv2U5A869PBlh+6Vzw+pELpgoBaElewnbnLE2q7Uokk6VwYcjfzmX/jaB8GsEX4kXv5T1Pb3S8bhO3nq6OjBfHYCeN0Yni0o74uLZYU5NT0TlDpQ17TSElnfMCLcHbI8VXoJeY1xAh4mHW/w4pgo6YNtsKg45T45DnlBX+2aik/gzhiGy/FrCWwsBBZoJE+NMS/rRQRz42eOz+88sTGrtCIm4C13j24aDP77CxwXivDLu3WDzSuyQFwwMZDNEDasvI2PjNsUc+5G72rZkQ2c3wTVi65FwrdGFcM=</Modulus><Exponent>AQAB</Exponent></RSAKeyValue>")
            ' Verify the data using the signature.
            VerifySignature = RSAalg.VerifyData(DataToVerify, "SHA1", SignedData)
            RSAalg.Clear()
        Catch
            ' A bad length prefix, bad Base64 or an out-of-range substring all end here and read
            ' as an invalid signature.
            Return False
        End Try
    End Function


    Public Function EncryptData(ByVal message As String) As String

        Try
            ' This uses the same public key as VerifySignature, so only the holder of the matching
            ' private key can decrypt the result.
            Dim RSAalg As New System.Security.Cryptography.RSACryptoServiceProvider(0)

            RSAalg.FromXmlString("<RSAKeyValue><Modulus>pke4rgW5w54wUKibsbrQeLZsGPDl832n7ozYGm2ApNvoi4VyKVI9lf0CZc8kluaz/eG9ZbxT2hkB2DMzWcSfEwAd1lryhC6udk8ZlJQ0FDZ4fm7B0tQN/GcFIm2RgSi8dz045TidtOtrTxjSqVIEG4veX0Yt6F63TFMEGL+b75aTjaJrg6RMXW8u0GUz5nAYs929u8OffSDl+VQSL9z45kTT5rKCuiUjQ9nWAUonXjnQ7W2xWWhL9128PPGZiQhIa/7lS69/tVU+CaEluBmDzQR6NaYzMl64x+Run40RTKMD7m8xllSaz6EwlkteetSqpJrTVv0mKpNChjccBfX41vJNtGKRmnkEYHFQ1PaFOHMQ1zO8vyg3RqqjUcZGfXu7DRFN48ZTtv2U5A869PBlh+6Vzw+pELpgoBaElewnbnLE2q7Uokk6VwYcjfzmX/jaB8GsEX4kXv5T1Pb3S8bhO3nq6OjBfHYCeN0Yni0o74uLZYU5NT0TlDpQ17TSElnfMCLcHbI8VXoJeY1xAh4mHW/w4pgo6YNtsKg45T45DnlBX+2aik/gzhiGy/FrCWwsBBZoJE+NMS/rRQRz42eOz+88sTGrtCIm4C13j24aDP77CxwXivDLu3WDzSuyQFwwMZDNEDasvI2PjNsUc+5G72rZkQ2c3wTVi65FwrdGFcM=</Modulus><Exponent>AQAB</Exponent></RSAKeyValue>")

            ' Convert the string to a byte array. 
            Dim DataToEncrypt() As Byte = New System.Text.UnicodeEncoding().GetBytes(message)

            ' Encrypt the data. 
            Dim EncryptedData() As Byte = RSAalg.Encrypt(DataToEncrypt, False)

            ' Convert the encrypted data to 64base string
            Dim Base64String As String = Convert.ToBase64String(EncryptedData)

            ' Clear the key
            RSAalg.Clear()
            ' The False passed to Encrypt selects PKCS#1 v1.5 padding rather than OAEP, and the
            ' result is returned as Base64 text.
            Return Base64String
        Catch
            ' Callers get Nothing when the message's bytes are too long for the key or encryption
            ' fails in any other way.
            Return Nothing
        End Try

    End Function

End Module
