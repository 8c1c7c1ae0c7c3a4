Imports System.Text
Imports MySql.Data.MySqlClient

''' <summary>
''' Text helpers: SQL escaping, the encoding of values inside agent command parameters, named
''' placeholders and display forms.
''' </summary>
Public NotInheritable Class StringUtilities
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Escapes a value for use inside quotes in SQL text.
    ''' </summary>
    Public Shared Function EscapeStringForSql(value As String) As String
        Return MySqlHelper.EscapeString(If(value, ""))
    End Function

    ''' <summary>
    ''' A value escaped for SQL text, followed by separator (with an empty separator, as every caller
    ''' gives it, not quoted: the callers write the quotes around it).
    ''' </summary>
    Public Shared Function CheckString(value As Object, separator As String) As String
        Return modDBaseHelper.CheckString(value, separator, False)
    End Function

    ''' <summary>
    ''' The characters that separate the fields of agent command parameters ("|", "~", "^", "%",
    ''' line breaks) written as %XX, so a value can't break the parameter list.
    ''' </summary>
    Public Shared Function EvvaLinStringEncode(value As String) As String
        If String.IsNullOrEmpty(value) Then Return ""
        Dim sb As New StringBuilder(value.Length)
        For Each ch As Char In value
            Select Case ch
                Case "%"c, "|"c, "~"c, "^"c, ControlChars.Cr, ControlChars.Lf, ControlChars.NullChar
                    sb.Append("%"c).Append(AscW(ch).ToString("X2"))
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString()
    End Function

    Public Shared Function EvvaLinStringDecode(value As String) As String
        If String.IsNullOrEmpty(value) Then Return ""
        Dim sb As New StringBuilder(value.Length)
        Dim i As Integer = 0
        Do While i < value.Length
            Dim code As Integer
            If value(i) = "%"c AndAlso i + 2 < value.Length AndAlso Integer.TryParse(value.Substring(i + 1, 2), Globalization.NumberStyles.HexNumber, Nothing, code) Then
                sb.Append(ChrW(code))
                i += 3
            Else
                sb.Append(value(i))
                i += 1
            End If
        Loop
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' "PatchPending" -> "Patch Pending".
    ''' </summary>
    Public Shared Function InsertSpacesBeforeCapitals(value As String) As String
        If String.IsNullOrEmpty(value) Then Return If(value, "")
        Dim sb As New StringBuilder()
        For i As Integer = 0 To value.Length - 1
            If i > 0 AndAlso Char.IsUpper(value(i)) AndAlso Not Char.IsUpper(value(i - 1)) AndAlso value(i - 1) <> " "c Then sb.Append(" "c)
            sb.Append(value(i))
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Replaces each {name} of the text with its value from the dictionary.
    ''' </summary>
    Public Shared Function DictFormat(text As String, values As IDictionary(Of String, Object)) As String
        Dim sb As New StringBuilder(If(text, ""))
        For Each kv As KeyValuePair(Of String, Object) In values
            sb.Replace("{" & kv.Key & "}", Convert.ToString(kv.Value))
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' The operating system name as the patch tables name it: without vendor, edition marks and
    ''' service pack ("Microsoft Windows 10 Pro x64" -> "Windows 10 Pro").
    ''' </summary>
    Public Shared Function NormalizeOperatingSystemForPatching(os As String) As String
        If String.IsNullOrEmpty(os) Then Return ""
        Dim s As String = os.Replace("Microsoft", "").Replace("(R)", "").Replace("(TM)", "").Replace("®", "").Replace("™", "")
        s = Text.RegularExpressions.Regex.Replace(s, "\b(x64|x86|64-bit|32-bit)\b", "", Text.RegularExpressions.RegexOptions.IgnoreCase)
        s = Text.RegularExpressions.Regex.Replace(s, "Service Pack \d+|SP\d+", "", Text.RegularExpressions.RegexOptions.IgnoreCase)
        s = Text.RegularExpressions.Regex.Replace(s, "\s+", " ")
        Return s.Trim(" "c, ","c)
    End Function

    ''' <summary>
    ''' The server address with https:// in front (replacing http://).
    ''' </summary>
    Public Shared Function EnsureAddressUsesHTTPS(address As String) As String
        Dim a As String = If(address, "").Trim()
        If a.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then Return a
        If a.StartsWith("http://", StringComparison.OrdinalIgnoreCase) Then Return "https://" & a.Substring(7)
        Return "https://" & a
    End Function
End Class
