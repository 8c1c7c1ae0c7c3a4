' Part of the stand-in for the product's server: the condition= option of the REST API
' ("client.id eq 5", "(location.id eq 0) and (client.id eq 0)", "id in (1,2)",
' "UserId eq 3 and SettingName eq 'x'", "Command=""Toggle Probe"""), turned into a WHERE clause
' whose values are parameters.

''' <summary>
''' Parses a REST condition into SQL over the fields of a resource.
''' </summary>
Public Class RestCondition
    Private ReadOnly _resource As RestResource
    Private ReadOnly _parameters As List(Of MySqlParameter)
    Private ReadOnly _tokens As New List(Of String)
    Private _position As Integer

    Private Sub New(resource As RestResource, parameters As List(Of MySqlParameter), text As String)
        _resource = resource
        _parameters = parameters
        Tokenize(text)
    End Sub

    ''' <summary>
    ''' The SQL of the condition; its values are added to parameters.
    ''' </summary>
    Public Shared Function ToSql(resource As RestResource, text As String, parameters As List(Of MySqlParameter)) As String
        Dim parser As New RestCondition(resource, parameters, text)
        Dim sql As String = parser.ParseOr()
        If parser._position < parser._tokens.Count Then Throw New FormatException("Unexpected '" & parser._tokens(parser._position) & "' in condition: " & text)
        Return sql
    End Function

    Private Sub Tokenize(text As String)
        Dim i As Integer = 0
        While i < text.Length
            Dim ch As Char = text(i)
            If Char.IsWhiteSpace(ch) Then
                i += 1
            ElseIf ch = "("c OrElse ch = ")"c OrElse ch = ","c Then
                _tokens.Add(ch)
                i += 1
            ElseIf ch = "'"c OrElse ch = """"c Then
                ' A quoted value; the quote doubled stands for itself. Kept with its opening quote.
                Dim sb As New StringBuilder(CStr(ch))
                i += 1
                While i < text.Length
                    If text(i) = ch Then
                        If i + 1 < text.Length AndAlso text(i + 1) = ch Then
                            sb.Append(ch)
                            i += 2
                            Continue While
                        End If
                        Exit While
                    End If
                    sb.Append(text(i))
                    i += 1
                End While
                i += 1
                _tokens.Add(sb.ToString())
            ElseIf "=!<>".IndexOf(ch) >= 0 Then
                Dim j As Integer = i + 1
                While j < text.Length AndAlso "=<>".IndexOf(text(j)) >= 0
                    j += 1
                End While
                _tokens.Add(text.Substring(i, j - i))
                i = j
            Else
                Dim j As Integer = i
                While j < text.Length AndAlso Not Char.IsWhiteSpace(text(j)) AndAlso "(),'""=!<>".IndexOf(text(j)) < 0
                    j += 1
                End While
                _tokens.Add(text.Substring(i, j - i))
                i = j
            End If
        End While
    End Sub

    Private Function Peek() As String
        Return If(_position < _tokens.Count, _tokens(_position), Nothing)
    End Function

    Private Function [Next]() As String
        If _position >= _tokens.Count Then Throw New FormatException("The condition ends too early.")
        _position += 1
        Return _tokens(_position - 1)
    End Function

    Private Function ParseOr() As String
        Dim sql As String = ParseAnd()
        While String.Equals(Peek(), "or", StringComparison.OrdinalIgnoreCase)
            [Next]()
            sql = "(" & sql & " OR " & ParseAnd() & ")"
        End While
        Return sql
    End Function

    Private Function ParseAnd() As String
        Dim sql As String = ParsePrimary()
        While String.Equals(Peek(), "and", StringComparison.OrdinalIgnoreCase)
            [Next]()
            sql = "(" & sql & " AND " & ParsePrimary() & ")"
        End While
        Return sql
    End Function

    Private Function ParsePrimary() As String
        If Peek() = "(" Then
            [Next]()
            Dim inner As String = ParseOr()
            If [Next]() <> ")" Then Throw New FormatException("Missing ) in condition.")
            Return inner
        End If
        If String.Equals(Peek(), "not", StringComparison.OrdinalIgnoreCase) Then
            [Next]()
            Return "NOT " & ParsePrimary()
        End If
        Dim fieldSql As String = FieldExpression([Next]())
        Dim op As String = [Next]().ToLowerInvariant()
        If op = "not" AndAlso String.Equals(Peek(), "in", StringComparison.OrdinalIgnoreCase) Then
            [Next]()
            Return fieldSql & " NOT IN " & ParseList()
        End If
        If op = "in" Then Return fieldSql & " IN " & ParseList()
        Dim valueToken As String = [Next]()
        If valueToken.Equals("null", StringComparison.OrdinalIgnoreCase) Then
            Select Case op
                Case "eq", "=", "==" : Return fieldSql & " IS NULL"
                Case "ne", "!=", "<>" : Return fieldSql & " IS NOT NULL"
            End Select
        End If
        Dim value As String = Parameter(valueToken)
        Select Case op
            Case "eq", "=", "==" : Return fieldSql & " = " & value
            Case "ne", "!=", "<>" : Return fieldSql & " <> " & value
            Case "gt", ">" : Return fieldSql & " > " & value
            Case "ge", ">=" : Return fieldSql & " >= " & value
            Case "lt", "<" : Return fieldSql & " < " & value
            Case "le", "<=" : Return fieldSql & " <= " & value
            Case "like", "contains" : Return fieldSql & " LIKE " & value
            Case "notlike" : Return fieldSql & " NOT LIKE " & value
            Case "matches" : Return fieldSql & " REGEXP " & value
            Case "notmatches" : Return fieldSql & " NOT REGEXP " & value
            Case Else : Throw New FormatException("Unknown operator '" & op & "' in condition.")
        End Select
    End Function

    Private Function ParseList() As String
        If [Next]() <> "(" Then Throw New FormatException("Missing ( after in.")
        Dim values As New List(Of String)
        Do
            If Peek() = ")" Then Exit Do
            values.Add(Parameter([Next]()))
        Loop While Peek() = "," AndAlso [Next]() = ","
        If [Next]() <> ")" Then Throw New FormatException("Missing ) after the values of in.")
        If values.Count = 0 Then Return "(NULL)"
        Return "(" & String.Join(", ", values) & ")"
    End Function

    Private Function FieldExpression(path As String) As String
        Dim field As RestField = _resource.Field(path)
        If field Is Nothing Then Throw New FormatException("Unknown field '" & path & "' of " & _resource.Name & ".")
        Return field.Sql
    End Function

    ''' <summary>
    ''' A value token as a parameter: quoted text, true/false (1/0) or a number.
    ''' </summary>
    Private Function Parameter(token As String) As String
        Dim value As Object
        If token.StartsWith("'") OrElse token.StartsWith("""") Then
            value = token.Substring(1)
        ElseIf token.Equals("true", StringComparison.OrdinalIgnoreCase) Then
            value = 1
        ElseIf token.Equals("false", StringComparison.OrdinalIgnoreCase) Then
            value = 0
        Else
            Dim number As Decimal
            If Not Decimal.TryParse(token, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, number) Then
                Throw New FormatException("Unexpected '" & token & "' in condition.")
            End If
            value = number
        End If
        Dim name As String = "@c" & _parameters.Count
        _parameters.Add(New MySqlParameter(name, value))
        Return name
    End Function
End Class
