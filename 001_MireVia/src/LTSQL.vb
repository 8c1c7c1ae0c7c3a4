''' <summary>
''' Posts query text to the ltsql.aspx page on the given server and returns the reply as a DataSet.
''' The text is encrypted with an EvvaLinSecurity built from the password and sent with a Base64
''' SHA-1 digest of that ciphertext, itself encrypted. The reply is decrypted with the same instance
''' and read as XML. Any failure returns Nothing.
''' </summary>
Module LTSQL
    Public Function DoSQLQuery(UserName As String, Password As String, Server As String, Data As String) As System.Data.DataSet
        Dim post As New System.Collections.Specialized.NameValueCollection()
        post.Add("u", UserName)
        Dim sha1 = New System.Security.Cryptography.SHA1CryptoServiceProvider()
        Dim crypt As New EvvaLinSecurity(Password)
        Dim cdata = crypt.Encrypt(Data)
        Dim verify = Convert.ToBase64String(sha1.ComputeHash(System.Text.Encoding.ASCII.GetBytes(cdata)))
        post.Add("v", crypt.Encrypt(verify))
        post.Add("d", cdata)
        Try
            Dim response As Byte()
            Using wclient As New System.Net.WebClient
                response = wclient.UploadValues("http://" & Server & "/EvvaLin/ltsql.aspx", "POST", post)
            End Using
            If IsNothing(response) Then
                Return Nothing
            End If

            Dim responseText = System.Text.Encoding.ASCII.GetString(response)
            responseText = crypt.Decrypt(responseText)
            Dim ds As New System.Data.DataSet
            ds.ReadXml(New IO.StringReader(responseText))
            Return ds
        Catch ex As Exception

        End Try
        Return Nothing
    End Function
End Module
