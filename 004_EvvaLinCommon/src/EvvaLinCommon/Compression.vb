Imports System.IO
Imports System.Text

''' <summary>
''' Gzip of text as the console keeps it in the database and settings (the navigation menus of
''' users_extend and controlcenterconfig, the status layout): "length-base64", the length of the
''' text before compression, a dash, then the gzip bytes of its UTF-8 in base64
''' (e.g. "6271-H4sIAAAA..."). It stands in the global namespace, because the callers name it
''' plainly also where System.IO's Compression namespace is imported.
''' </summary>
Public NotInheritable Class Compression
    Private Sub New()
    End Sub

    ''' <summary>
    ''' The text in the stored form; an empty text stays empty.
    ''' </summary>
    Public Shared Function GZip(text As String) As String
        If String.IsNullOrEmpty(text) Then Return ""
        Using ms As New MemoryStream()
            Using gz As New System.IO.Compression.GZipStream(ms, System.IO.Compression.CompressionMode.Compress)
                Dim bytes As Byte() = Encoding.UTF8.GetBytes(text)
                gz.Write(bytes, 0, bytes.Length)
            End Using
            Return text.Length.ToString() & "-" & Convert.ToBase64String(ms.ToArray())
        End Using
    End Function

    ''' <summary>
    ''' The text back from the stored form. Text not in that form (a value stored before it was
    ''' compressed, or empty) comes back as it is.
    ''' </summary>
    Public Shared Function GUnZip(data As String) As String
        If String.IsNullOrEmpty(data) Then Return ""
        Dim dash As Integer = data.IndexOf("-"c)
        Dim length As Integer
        If dash <= 0 OrElse Not Integer.TryParse(data.Substring(0, dash), length) Then Return data
        Dim bytes As Byte()
        Try
            bytes = Convert.FromBase64String(data.Substring(dash + 1))
        Catch ex As FormatException
            Return data
        End Try
        Return GUnZip(bytes)
    End Function

    ''' <summary>
    ''' The UTF-8 text of gzip bytes (e.g. the built-in navigation menu of My.Resources).
    ''' </summary>
    Public Shared Function GUnZip(data As Byte()) As String
        If data Is Nothing OrElse data.Length = 0 Then Return ""
        Using input As New MemoryStream(data), gz As New System.IO.Compression.GZipStream(input, System.IO.Compression.CompressionMode.Decompress), reader As New StreamReader(gz, Encoding.UTF8)
            Return reader.ReadToEnd()
        End Using
    End Function
End Class
