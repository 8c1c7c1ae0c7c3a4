' Converts images to and from PNG bytes, base64 strings and XML. The writers always encode as PNG,
' and the readers copy each decoded image into a new Bitmap so the result does not depend on the
' stream it came from. Empty or Nothing input maps to an empty value on the way out and to Nothing
' on the way back.
Imports System.IO
Imports System.Xml

Module modImages

    Friend Sub ImageToXML(i As Image, xw As XmlWriter)
        Try
            If i Is Nothing Then
                ' A missing image is written as an empty value, which ImageFromXML reads back as
                ' Nothing.
                xw.WriteValue("")
                Exit Sub
            End If
            Dim b() As Byte = ImageToBytes(i)
            ' Errors while encoding are swallowed, so nothing may be written for that image.
            xw.WriteBase64(b, 0, b.Length)
            b = Nothing
        Catch ex As Exception
        End Try
    End Sub

    Friend Function ImageFromXML(xmlAttribute As XmlAttribute) As Image
        If xmlAttribute Is Nothing OrElse xmlAttribute.Value.Length = 0 Then Return Nothing
        Return ImageFromBase64(xmlAttribute.Value)
    End Function

    Friend Function ImageToBase64(i As Image) As String
        If i Is Nothing Then Return ""
        Return Convert.ToBase64String(ImageToBytes(i))
    End Function

    Friend Function ImageFromBase64(base64 As String) As Image
        ' An empty string means no image, matching what ImageToBase64 returns for Nothing.
        If base64.Length = 0 Then Return Nothing
        Dim ms As New IO.MemoryStream(Convert.FromBase64String(base64))
        If ms.Length = 0 Then
            ms.Dispose()
            ms = Nothing
            Return Nothing
        End If
        ' Copying into a new Bitmap lets the decoded image and its stream be released at once, so
        ' the returned image stays usable after the stream is closed.
        Using img As Image = Image.FromStream(ms)
            ImageFromBase64 = New Bitmap(img)
        End Using
        ms.Close()
        ms.Dispose()
        ms = Nothing
    End Function

    Friend Function ImageToBytes(i As Image) As Byte()
        If i Is Nothing Then Return Nothing
        Dim ms As New MemoryStream()
        i.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
        ImageToBytes = ms.ToArray()
        ms.Close()
        ms.Dispose()
        ms = Nothing
    End Function

    Friend Function ImageFromBytes(b() As Byte) As Image
        If b Is Nothing Then Return Nothing
        Dim ms As New IO.MemoryStream(b)
        If ms.Length = 0 Then
            ms.Dispose()
            ms = Nothing
            Return Nothing
        End If
        Using img As Image = Image.FromStream(ms)
            ImageFromBytes = New Bitmap(img)
        End Using
        ms.Close()
        ms.Dispose()
        ms = Nothing
    End Function

End Module
