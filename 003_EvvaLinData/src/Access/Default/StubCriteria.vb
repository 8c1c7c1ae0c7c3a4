Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions

Namespace Access.Default
    ''' <summary>
    ''' Reads the criteria text the console's list sources send (EvvaLinCriteria.ConvertToExpression,
    ''' e.g. AND(EQ(`ComputerId`,"5"),BLANK(`Message`))) and tests rows against it. Identifiers name
    ''' properties of the row; a table prefix ("tickets.ComputerID") is ignored and case does not
    ''' matter. A sort text is the same form: BLANK(`x`) sorts x ascending, NBLANK(`x`) descending.
    ''' </summary>
    Public NotInheritable Class StubCriteria
        Private ReadOnly _name As String
        Private ReadOnly _args As New List(Of StubCriteria)
        Private ReadOnly _isIdentifier As Boolean
        Private ReadOnly _isConstant As Boolean
        Private ReadOnly _text As String

        Private Sub New(name As String, isIdentifier As Boolean, isConstant As Boolean, text As String)
            _name = name
            _isIdentifier = isIdentifier
            _isConstant = isConstant
            _text = text
        End Sub

        ''' <summary>
        ''' The parsed criteria, or Nothing for an empty text (no condition).
        ''' </summary>
        Public Shared Function Parse(expression As String) As StubCriteria
            If expression Is Nothing Then Return Nothing
            Dim s As String = expression.Trim()
            If s.Length = 0 Then Return Nothing
            If s.StartsWith("""") Then Return New StubCriteria(Nothing, False, True, Decode(s.Trim(""""c)))
            If s.StartsWith("`") Then Return New StubCriteria(Nothing, True, False, Decode(s.Trim("`"c)))
            Dim open As Integer = s.IndexOf("("c)
            If open < 0 OrElse Not s.EndsWith(")") Then Throw New FormatException("Invalid criteria: " & expression)
            Dim node As New StubCriteria(s.Substring(0, open).Trim().ToUpperInvariant(), False, False, Nothing)
            Dim inner As String = s.Substring(open + 1, s.Length - open - 2)
            Dim depth As Integer = 0
            Dim start As Integer = 0
            For i As Integer = 0 To inner.Length
                If i = inner.Length OrElse (inner(i) = ","c AndAlso depth = 0) Then
                    Dim part As String = inner.Substring(start, i - start)
                    If part.Trim().Length > 0 OrElse i < inner.Length OrElse start > 0 Then node._args.Add(Parse(part))
                    start = i + 1
                ElseIf inner(i) = "("c Then
                    depth += 1
                ElseIf inner(i) = ")"c Then
                    depth -= 1
                End If
            Next
            Return node
        End Function

        Private Shared Function Decode(s As String) As String
            Return s.Replace("&t;", "`").Replace("&q;", """").Replace("&c;", ",").Replace("&l;", "(").Replace("&r;", ")").Replace("&a;", "&")
        End Function

        ''' <summary>
        ''' The rows of source that meet the criteria text (all rows for an empty text).
        ''' </summary>
        Public Shared Function Filter(Of T)(source As IEnumerable(Of T), expression As String) As IEnumerable(Of T)
            Dim criteria As StubCriteria = Parse(expression)
            If criteria Is Nothing Then Return source
            Return source.Where(Function(row) criteria.IsMet(row)).ToList()
        End Function

        ''' <summary>
        ''' The rows ordered by the sort text; rows keep their order where the text names nothing.
        ''' </summary>
        Public Shared Function Sort(Of T)(source As IEnumerable(Of T), sortExpression As String) As IEnumerable(Of T)
            Dim criteria As StubCriteria = Parse(sortExpression)
            If criteria Is Nothing Then Return source
            Dim sorters As IEnumerable(Of StubCriteria) = If(criteria._name = "AND" OrElse criteria._name = "OR", criteria._args.Where(Function(a) a IsNot Nothing), {criteria})
            Dim ordered As IOrderedEnumerable(Of T) = Nothing
            For Each sorter In sorters
                If sorter._args.Count = 0 OrElse sorter._args(0) Is Nothing OrElse Not sorter._args(0)._isIdentifier Then Continue For
                Dim field As String = sorter._args(0)._text
                Dim key As Func(Of T, Object) = Function(row) ValueOf(row, field)
                Dim descending As Boolean = sorter._name = "NBLANK"
                If ordered Is Nothing Then
                    ordered = If(descending, source.OrderByDescending(key, ValueComparer.Instance), source.OrderBy(key, ValueComparer.Instance))
                Else
                    ordered = If(descending, ordered.ThenByDescending(key, ValueComparer.Instance), ordered.ThenBy(key, ValueComparer.Instance))
                End If
            Next
            Return If(ordered, source)
        End Function

        ''' <summary>
        ''' The constant a top-level (or AND-joined) EQ gives the field, or Nothing: lets a query
        ''' read only one computer's rows from the database.
        ''' </summary>
        Public Shared Function FindEquals(expression As String, field As String) As String
            Return FindEquals(Parse(expression), field)
        End Function

        Private Shared Function FindEquals(node As StubCriteria, field As String) As String
            If node Is Nothing Then Return Nothing
            If node._name = "EQ" AndAlso node._args.Count = 2 AndAlso node._args(0) IsNot Nothing AndAlso node._args(0)._isIdentifier AndAlso
               node._args(1) IsNot Nothing AndAlso node._args(1)._isConstant AndAlso String.Equals(FieldName(node._args(0)._text), field, StringComparison.OrdinalIgnoreCase) Then
                Return node._args(1)._text
            End If
            If node._name = "AND" Then
                For Each arg In node._args
                    Dim found As String = FindEquals(arg, field)
                    If found IsNot Nothing Then Return found
                Next
            End If
            Return Nothing
        End Function

        Private Shared Function FieldName(identifier As String) As String
            Dim dot As Integer = identifier.LastIndexOf("."c)
            Return If(dot >= 0, identifier.Substring(dot + 1), identifier).Trim("`"c)
        End Function

        Private Shared Function ValueOf(row As Object, identifier As String) As Object
            If row Is Nothing Then Return Nothing
            Dim prop As PropertyInfo = row.GetType().GetProperty(FieldName(identifier), BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If prop Is Nothing Then Throw New ArgumentException("Unknown field in criteria: " & identifier)
            Return prop.GetValue(row, Nothing)
        End Function

        Private Function Operand(row As Object) As Object
            If _isConstant Then Return _text
            If _isIdentifier Then Return ValueOf(row, _text)
            Return IsMet(row)
        End Function

        Private Function IsMet(row As Object) As Boolean
            Dim present As List(Of StubCriteria) = _args.Where(Function(a) a IsNot Nothing).ToList()
            Select Case _name
                Case "AND" : Return present.All(Function(a) a.IsMet(row))
                Case "OR" : Return present.Count = 0 OrElse present.Any(Function(a) a.IsMet(row))
                Case "NAND" : Return Not present.All(Function(a) a.IsMet(row))
                Case "NOR" : Return Not present.Any(Function(a) a.IsMet(row))
            End Select
            Dim value As Object = If(_args.Count > 0 AndAlso _args(0) IsNot Nothing, _args(0).Operand(row), Nothing)
            Dim other As Object = If(_args.Count > 1 AndAlso _args(1) IsNot Nothing, _args(1).Operand(row), Nothing)
            Select Case _name
                Case "BLANK" : Return IsBlank(value)
                Case "NBLANK" : Return Not IsBlank(value)
                Case "EQ" : Return Compare(value, other) = 0
                Case "NE" : Return Compare(value, other) <> 0
                Case "GT" : Return Not IsBlank(value) AndAlso Compare(value, other) > 0
                Case "LT" : Return Not IsBlank(value) AndAlso Compare(value, other) < 0
                Case "GTE" : Return Not IsBlank(value) AndAlso Compare(value, other) >= 0
                Case "LTE" : Return Not IsBlank(value) AndAlso Compare(value, other) <= 0
                Case "BET"
                    Dim upper As Object = If(_args.Count > 2 AndAlso _args(2) IsNot Nothing, _args(2).Operand(row), Nothing)
                    Return Not IsBlank(value) AndAlso Compare(value, other) >= 0 AndAlso Compare(value, upper) <= 0
                Case "NBET"
                    Dim upper As Object = If(_args.Count > 2 AndAlso _args(2) IsNot Nothing, _args(2).Operand(row), other)
                    Return IsBlank(value) OrElse Compare(value, other) < 0 OrElse Compare(value, upper) > 0
                Case "CON" : Return Text(value).IndexOf(Text(other), StringComparison.OrdinalIgnoreCase) >= 0
                Case "NCON" : Return Text(value).IndexOf(Text(other), StringComparison.OrdinalIgnoreCase) < 0
                Case "BEG" : Return Text(value).StartsWith(Text(other), StringComparison.OrdinalIgnoreCase)
                Case "END" : Return Text(value).EndsWith(Text(other), StringComparison.OrdinalIgnoreCase)
                Case "LIK" : Return IsLike(Text(value), Text(other))
                Case "NLIK" : Return Not IsLike(Text(value), Text(other))
                Case "ANY" : Return Text(other).Split(","c).Any(Function(v) Compare(value, v.Trim()) = 0)
                Case "NON" : Return Not Text(other).Split(","c).Any(Function(v) Compare(value, v.Trim()) = 0)
            End Select
            Throw New FormatException("Unknown criteria operator: " & _name)
        End Function

        Private Shared Function IsBlank(value As Object) As Boolean
            Return value Is Nothing OrElse TypeOf value Is DBNull OrElse (TypeOf value Is String AndAlso CStr(value).Length = 0)
        End Function

        Private Shared Function Text(value As Object) As String
            If IsBlank(value) Then Return ""
            Return Convert.ToString(value, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' SQL LIKE: % any run of characters, _ one character, case ignored.
        ''' </summary>
        Private Shared Function IsLike(value As String, pattern As String) As Boolean
            Dim expression As String = "^" & Regex.Escape(pattern).Replace("%", ".*").Replace("_", ".") & "$"
            Return Regex.IsMatch(value, expression, RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        End Function

        ''' <summary>
        ''' Compares a row value with a criteria constant (text) in the row value's own type.
        ''' </summary>
        Private Shared Function Compare(value As Object, other As Object) As Integer
            If IsBlank(value) AndAlso IsBlank(other) Then Return 0
            If IsBlank(value) Then Return -1
            If IsBlank(other) Then Return 1
            Try
                If TypeOf value Is [Enum] Then
                    Dim name As String = Text(other)
                    If [Enum].GetNames(value.GetType()).Any(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase)) Then
                        Return Convert.ToInt64(value).CompareTo(Convert.ToInt64([Enum].Parse(value.GetType(), name, True)))
                    End If
                    Return Convert.ToInt64(value).CompareTo(Convert.ToInt64(other, CultureInfo.InvariantCulture))
                ElseIf TypeOf value Is DateTime Then
                    Dim otherDate As DateTime = If(TypeOf other Is DateTime, CDate(other), DateTime.Parse(Text(other), CultureInfo.InvariantCulture))
                    Return CDate(value).CompareTo(otherDate)
                ElseIf TypeOf value Is Boolean Then
                    Dim t As String = Text(other)
                    Dim otherBool As Boolean = If(t = "1" OrElse t = "0", t = "1", Boolean.Parse(t))
                    Return CBool(value).CompareTo(otherBool)
                ElseIf IsNumeric(value) AndAlso Not TypeOf value Is String Then
                    Return Convert.ToDecimal(value, CultureInfo.InvariantCulture).CompareTo(Convert.ToDecimal(other, CultureInfo.InvariantCulture))
                End If
            Catch ex As FormatException
                ' A constant not of the field's type is compared as text.
            Catch ex As OverflowException
            End Try
            Return String.Compare(Text(value), Text(other), StringComparison.OrdinalIgnoreCase)
        End Function

        Private NotInheritable Class ValueComparer
            Implements IComparer(Of Object)

            Public Shared ReadOnly Instance As New ValueComparer

            Public Function CompareValues(x As Object, y As Object) As Integer Implements IComparer(Of Object).Compare
                If IsBlank(x) AndAlso IsBlank(y) Then Return 0
                If IsBlank(x) Then Return -1
                If IsBlank(y) Then Return 1
                If TypeOf x Is IComparable AndAlso x.GetType() Is y.GetType() Then Return DirectCast(x, IComparable).CompareTo(y)
                Return String.Compare(Text(x), Text(y), StringComparison.OrdinalIgnoreCase)
            End Function
        End Class
    End Class

    ''' <summary>
    ''' A query of the unit container: nothing is read until Execute (or GetValue) runs it.
    ''' </summary>
    Public Class StubQuery(Of TResult)
        Private ReadOnly _run As Func(Of TResult)

        Public Sub New(run As Func(Of TResult))
            _run = run
        End Sub

        Public Function Execute() As TResult
            Return _run()
        End Function

        Public Function GetValue() As TResult
            Return _run()
        End Function

        Public Function GetValueAsync() As Task(Of TResult)
            Return Task.Run(_run)
        End Function
    End Class
End Namespace
