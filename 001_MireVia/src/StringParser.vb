''' <summary>
''' Text helpers of the monitors and commands: a command line split into program and arguments, and
''' the escaped form ("\r", "\n", "\t", "\\", "\xHH") in which the TCP/UDP monitors store the data
''' they send and the replies they get.
''' </summary>
Public NotInheritable Class StringParser
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Splits a command line: commandLine keeps the program (without quotes), the arguments are
    ''' returned. The program ends at its closing quote, else after ".exe", else at the first space.
    ''' </summary>
    Public Shared Function SplitProgramArgs(ByRef commandLine As String) As String
        Dim line As String = If(commandLine, "").Trim()
        Dim cut As Integer
        If line.StartsWith("""") Then
            Dim closing As Integer = line.IndexOf(""""c, 1)
            If closing < 0 Then commandLine = line.Trim(""""c) : Return ""
            commandLine = line.Substring(1, closing - 1)
            Return line.Substring(closing + 1).Trim()
        End If
        cut = line.IndexOf(".exe", StringComparison.OrdinalIgnoreCase)
        If cut >= 0 Then
            cut += 4
        Else
            cut = line.IndexOf(" "c)
            If cut < 0 Then cut = line.Length
        End If
        commandLine = line.Substring(0, cut).Trim()
        Return line.Substring(cut).Trim()
    End Function

    ''' <summary>
    ''' Control characters other than CR, LF and tab as \xHH, and the backslash doubled.
    ''' </summary>
    Public Shared Function EncodeString(text As String) As String
        Return Encode(text, False)
    End Function

    ''' <summary>
    ''' Every control character, CR, LF and tab included, escaped.
    ''' </summary>
    Public Shared Function EncodeStringAll(text As String) As String
        Return Encode(text, True)
    End Function

    Private Shared Function Encode(text As String, all As Boolean) As String
        If String.IsNullOrEmpty(text) Then Return ""
        Dim sb As New System.Text.StringBuilder(text.Length)
        For Each c As Char In text
            Select Case c
                Case "\"c : sb.Append("\\")
                Case ControlChars.Cr : sb.Append(If(all, "\r", c.ToString()))
                Case ControlChars.Lf : sb.Append(If(all, "\n", c.ToString()))
                Case ControlChars.Tab : sb.Append(If(all, "\t", c.ToString()))
                Case Else
                    If Char.IsControl(c) Then
                        sb.Append("\x").Append(AscW(c).ToString("X2"))
                    Else
                        sb.Append(c)
                    End If
            End Select
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' The text with its escapes (\r \n \t \\ \xHH) turned back into characters.
    ''' </summary>
    Public Shared Function DecodeString(text As String) As String
        If String.IsNullOrEmpty(text) Then Return ""
        Dim sb As New System.Text.StringBuilder(text.Length)
        Dim i As Integer = 0
        While i < text.Length
            Dim c As Char = text(i)
            If c = "\"c AndAlso i + 1 < text.Length Then
                Dim n As Char = text(i + 1)
                Select Case n
                    Case "r"c : sb.Append(ControlChars.Cr) : i += 2 : Continue While
                    Case "n"c : sb.Append(ControlChars.Lf) : i += 2 : Continue While
                    Case "t"c : sb.Append(ControlChars.Tab) : i += 2 : Continue While
                    Case "\"c : sb.Append("\"c) : i += 2 : Continue While
                    Case "x"c, "X"c
                        Dim code As Integer
                        If i + 3 < text.Length + 0 AndAlso Integer.TryParse(text.Substring(i + 2, 2), Globalization.NumberStyles.HexNumber, Nothing, code) Then
                            sb.Append(ChrW(code)) : i += 4 : Continue While
                        End If
                End Select
            End If
            sb.Append(c)
            i += 1
        End While
        Return sb.ToString()
    End Function
End Class
