' Stand-in for DevExpress.Data.Filtering (DevExpress Data library): the filter criteria tree that
' MireVia builds for its grids (BinaryOperator, GroupOperator, UnaryOperator, FunctionOperator,
' BetweenOperator, OperandProperty, OperandValue, the And/Or operators), a small evaluator
' (Helpers.ExpressionEvaluator) that tells whether a row fits a criteria tree, and Parse for the
' criteria text the code passes.
' Written from the callers in MireVia; only what they use.

Imports System.Globalization
Imports System.Text

Namespace DevExpress.Data.Filtering

    Public Enum BinaryOperatorType
        Equal
        NotEqual
        Greater
        Less
        LessOrEqual
        GreaterOrEqual
        [Like]
    End Enum

    Public Enum GroupOperatorType
        [And]
        [Or]
    End Enum

    Public Enum UnaryOperatorType
        [Not]
    End Enum

    Public Enum FunctionOperatorType
        Contains
    End Enum

    ''' <summary>A node of a filter criteria tree.</summary>
    Public MustInherit Class CriteriaOperator

        Public Shared Operator And(left As CriteriaOperator, right As CriteriaOperator) As CriteriaOperator
            Return GroupOperator.Combine(GroupOperatorType.And, left, right)
        End Operator

        Public Shared Operator Or(left As CriteriaOperator, right As CriteriaOperator) As CriteriaOperator
            Return GroupOperator.Combine(GroupOperatorType.Or, left, right)
        End Operator

        ''' <summary>Reads criteria text such as "Contains([Name], ?) or [Count] > 2".</summary>
        Public Shared Function Parse(text As String, ParamArray parameters() As Object) As CriteriaOperator
            Return New Helpers.CriteriaParser(text, parameters).ParseAll()
        End Function
    End Class

    Public Class CriteriaOperatorCollection
        Inherits List(Of CriteriaOperator)

        Public Sub New()
        End Sub

        Public Sub New(items As IEnumerable(Of CriteriaOperator))
            MyBase.New(items)
        End Sub
    End Class

    Public Class OperandProperty
        Inherits CriteriaOperator

        Public Sub New(propertyName As String)
            Me.PropertyName = propertyName
        End Sub

        Public Property PropertyName As String
    End Class

    Public Class OperandValue
        Inherits CriteriaOperator

        Public Sub New(value As Object)
            Me.Value = value
        End Sub

        Public Property Value As Object
    End Class

    Public Class BinaryOperator
        Inherits CriteriaOperator

        Public Sub New(leftOperand As CriteriaOperator, rightOperand As CriteriaOperator, type As BinaryOperatorType)
            Me.LeftOperand = leftOperand
            Me.RightOperand = rightOperand
            Me.OperatorType = type
        End Sub

        ''' <summary>[propertyName] (type) value; Equal when no type is given.</summary>
        Public Sub New(propertyName As String, value As Object, Optional type As BinaryOperatorType = BinaryOperatorType.Equal)
            Me.New(New OperandProperty(propertyName), If(TypeOf value Is CriteriaOperator, DirectCast(value, CriteriaOperator), New OperandValue(value)), type)
        End Sub

        Public Property LeftOperand As CriteriaOperator
        Public Property RightOperand As CriteriaOperator
        Public Property OperatorType As BinaryOperatorType
    End Class

    Public Class GroupOperator
        Inherits CriteriaOperator

        Private ReadOnly _operands As New CriteriaOperatorCollection()

        Public Sub New()
        End Sub

        Public Sub New(ParamArray operands() As CriteriaOperator)
            Me.New(GroupOperatorType.And, operands)
        End Sub

        Public Sub New(type As GroupOperatorType, ParamArray operands() As CriteriaOperator)
            Me.OperatorType = type
            If operands IsNot Nothing Then
                For Each op In operands
                    If op IsNot Nothing Then _operands.Add(op)
                Next
            End If
        End Sub

        Public Property OperatorType As GroupOperatorType

        Public ReadOnly Property Operands As CriteriaOperatorCollection
            Get
                Return _operands
            End Get
        End Property

        ''' <summary>Joins two criteria; a Nothing side gives the other one back.</summary>
        Public Shared Function Combine(type As GroupOperatorType, left As CriteriaOperator, right As CriteriaOperator) As CriteriaOperator
            If left Is Nothing Then Return right
            If right Is Nothing Then Return left
            Dim result As New GroupOperator(type)
            For Each side In {left, right}
                Dim g = TryCast(side, GroupOperator)
                If g IsNot Nothing AndAlso g.OperatorType = type Then
                    result.Operands.AddRange(g.Operands)
                Else
                    result.Operands.Add(side)
                End If
            Next
            Return result
        End Function
    End Class

    Public Class UnaryOperator
        Inherits CriteriaOperator

        Public Sub New(type As UnaryOperatorType, operand As CriteriaOperator)
            Me.OperatorType = type
            Me.Operand = operand
        End Sub

        Public Property OperatorType As UnaryOperatorType
        Public Property Operand As CriteriaOperator
    End Class

    Public Class FunctionOperator
        Inherits CriteriaOperator

        Private ReadOnly _operands As New CriteriaOperatorCollection()

        Public Sub New(type As FunctionOperatorType, ParamArray operands() As CriteriaOperator)
            Me.OperatorType = type
            If operands IsNot Nothing Then _operands.AddRange(operands)
        End Sub

        Public Property OperatorType As FunctionOperatorType

        Public ReadOnly Property Operands As CriteriaOperatorCollection
            Get
                Return _operands
            End Get
        End Property
    End Class

    Public Class BetweenOperator
        Inherits CriteriaOperator

        Public Sub New(testExpression As CriteriaOperator, beginExpression As CriteriaOperator, endExpression As CriteriaOperator)
            Me.TestExpression = testExpression
            Me.BeginExpression = beginExpression
            Me.EndExpression = endExpression
        End Sub

        Public Property TestExpression As CriteriaOperator
        Public Property BeginExpression As CriteriaOperator
        Public Property EndExpression As CriteriaOperator
    End Class

End Namespace

Namespace DevExpress.Data.Filtering.Helpers

    ''' <summary>
    ''' Evaluates a criteria tree against one row (an object with properties, a DataRowView or a
    ''' DataRow). Property names may be paths ("Client.Name").
    ''' </summary>
    Public Class ExpressionEvaluator

        Private ReadOnly _criteria As CriteriaOperator

        Public Sub New(criteria As CriteriaOperator)
            _criteria = criteria
        End Sub

        ''' <summary>True when the row meets the criteria (no criteria: every row fits).</summary>
        Public Function Fit(row As Object) As Boolean
            If _criteria Is Nothing Then Return True
            Return ToBool(Evaluate(_criteria, row))
        End Function

        Public Shared Function Evaluate(node As CriteriaOperator, row As Object) As Object
            If node Is Nothing Then Return Nothing

            If TypeOf node Is OperandValue Then Return DirectCast(node, OperandValue).Value

            If TypeOf node Is OperandProperty Then Return GetPropertyValue(row, DirectCast(node, OperandProperty).PropertyName)

            If TypeOf node Is GroupOperator Then
                Dim g = DirectCast(node, GroupOperator)
                If g.OperatorType = GroupOperatorType.And Then
                    For Each op In g.Operands
                        If Not ToBool(Evaluate(op, row)) Then Return False
                    Next
                    Return True
                Else
                    For Each op In g.Operands
                        If ToBool(Evaluate(op, row)) Then Return True
                    Next
                    Return g.Operands.Count = 0
                End If
            End If

            If TypeOf node Is BinaryOperator Then
                Dim b = DirectCast(node, BinaryOperator)
                Dim l = Evaluate(b.LeftOperand, row)
                Dim r = Evaluate(b.RightOperand, row)
                Select Case b.OperatorType
                    Case BinaryOperatorType.Equal : Return AreEqual(l, r)
                    Case BinaryOperatorType.NotEqual : Return Not AreEqual(l, r)
                    Case BinaryOperatorType.Like : Return IsLike(l, r)
                End Select
                If IsNullValue(l) OrElse IsNullValue(r) Then Return False
                Dim c = CompareValues(l, r)
                Select Case b.OperatorType
                    Case BinaryOperatorType.Greater : Return c > 0
                    Case BinaryOperatorType.Less : Return c < 0
                    Case BinaryOperatorType.GreaterOrEqual : Return c >= 0
                    Case BinaryOperatorType.LessOrEqual : Return c <= 0
                End Select
                Return False
            End If

            If TypeOf node Is UnaryOperator Then
                Dim u = DirectCast(node, UnaryOperator)
                Dim v = Evaluate(u.Operand, row)
                If u.OperatorType = UnaryOperatorType.Not Then Return Not ToBool(v)
            End If

            If TypeOf node Is FunctionOperator Then
                Dim f = DirectCast(node, FunctionOperator)
                Dim a = If(f.Operands.Count > 0, Evaluate(f.Operands(0), row), Nothing)
                Dim b = If(f.Operands.Count > 1, Evaluate(f.Operands(1), row), Nothing)
                If f.OperatorType = FunctionOperatorType.Contains Then
                    ' Contains(text, part): the part anywhere in the text, case ignored.
                    If IsNullValue(a) Then Return False
                    Dim part = If(IsNullValue(b), "", Convert.ToString(b, CultureInfo.InvariantCulture))
                    Return Convert.ToString(a, CultureInfo.InvariantCulture).IndexOf(part, StringComparison.OrdinalIgnoreCase) >= 0
                End If
            End If

            If TypeOf node Is BetweenOperator Then
                Dim bt = DirectCast(node, BetweenOperator)
                Dim v = Evaluate(bt.TestExpression, row)
                If IsNullValue(v) Then Return False
                Return CompareValues(v, Evaluate(bt.BeginExpression, row)) >= 0 AndAlso CompareValues(v, Evaluate(bt.EndExpression, row)) <= 0
            End If

            Throw New NotSupportedException("Criteria node " & node.GetType().Name & " cannot be evaluated.")
        End Function

        ''' <summary>Reads a (dotted) property of a row.</summary>
        Public Shared Function GetPropertyValue(row As Object, path As String) As Object
            Dim current = row
            For Each part In path.Split("."c)
                If IsNullValue(current) Then Return Nothing
                current = GetMember(current, part)
            Next
            Return current
        End Function

        Private Shared Function GetMember(item As Object, name As String) As Object
            If TypeOf item Is DataRowView Then
                Dim drv = DirectCast(item, DataRowView)
                If drv.DataView.Table.Columns.Contains(name) Then Return drv(name)
                Return Nothing
            End If
            If TypeOf item Is DataRow Then
                Dim dr = DirectCast(item, DataRow)
                If dr.Table.Columns.Contains(name) Then Return dr(name)
                Return Nothing
            End If
            Dim pd = TypeDescriptor.GetProperties(item).Find(name, True)
            If pd Is Nothing Then Return Nothing
            Return pd.GetValue(item)
        End Function

        Public Shared Function IsNullValue(v As Object) As Boolean
            Return v Is Nothing OrElse TypeOf v Is DBNull
        End Function

        Private Shared Function ToBool(v As Object) As Boolean
            If IsNullValue(v) Then Return False
            If TypeOf v Is Boolean Then Return DirectCast(v, Boolean)
            Dim b As Boolean
            If Boolean.TryParse(Convert.ToString(v, CultureInfo.InvariantCulture), b) Then Return b
            Return False
        End Function

        Private Shared Function IsNumber(v As Object) As Boolean
            Return TypeOf v Is Byte OrElse TypeOf v Is SByte OrElse TypeOf v Is Short OrElse TypeOf v Is UShort OrElse
                   TypeOf v Is Integer OrElse TypeOf v Is UInteger OrElse TypeOf v Is Long OrElse TypeOf v Is ULong OrElse
                   TypeOf v Is Single OrElse TypeOf v Is Double OrElse TypeOf v Is Decimal
        End Function

        Private Shared Function AreEqual(l As Object, r As Object) As Boolean
            If IsNullValue(l) OrElse IsNullValue(r) Then Return IsNullValue(l) AndAlso IsNullValue(r)
            Try
                Return CompareValues(l, r) = 0
            Catch ex As Exception
                Return String.Equals(l.ToString(), r.ToString(), StringComparison.OrdinalIgnoreCase)
            End Try
        End Function

        ''' <summary>Numbers as numbers, enums against numbers or names, dates as dates, the rest as text.</summary>
        Public Shared Function CompareValues(l As Object, r As Object) As Integer
            If IsNullValue(l) Then Return If(IsNullValue(r), 0, -1)
            If IsNullValue(r) Then Return 1
            If TypeOf l Is [Enum] AndAlso TypeOf r Is String Then l = l.ToString()
            If TypeOf r Is [Enum] AndAlso TypeOf l Is String Then r = r.ToString()
            If TypeOf l Is [Enum] Then l = Convert.ToInt64(l)
            If TypeOf r Is [Enum] Then r = Convert.ToInt64(r)
            If TypeOf l Is Boolean OrElse TypeOf r Is Boolean Then
                Return ToBool(l).CompareTo(ToBool(r))
            End If
            If IsNumber(l) OrElse IsNumber(r) Then
                Dim dl, dr As Decimal
                If Decimal.TryParse(Convert.ToString(l, CultureInfo.InvariantCulture), NumberStyles.Any, CultureInfo.InvariantCulture, dl) AndAlso
                   Decimal.TryParse(Convert.ToString(r, CultureInfo.InvariantCulture), NumberStyles.Any, CultureInfo.InvariantCulture, dr) Then
                    Return dl.CompareTo(dr)
                End If
            End If
            If TypeOf l Is DateTime OrElse TypeOf r Is DateTime Then
                Dim tl, tr As DateTime
                If DateTime.TryParse(Convert.ToString(l, CultureInfo.InvariantCulture), CultureInfo.InvariantCulture, DateTimeStyles.None, tl) AndAlso
                   DateTime.TryParse(Convert.ToString(r, CultureInfo.InvariantCulture), CultureInfo.InvariantCulture, DateTimeStyles.None, tr) Then
                    Return tl.CompareTo(tr)
                End If
            End If
            Return String.Compare(Convert.ToString(l, CultureInfo.InvariantCulture), Convert.ToString(r, CultureInfo.InvariantCulture), StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>SQL-style Like: % any run of characters, _ one character.</summary>
        Private Shared Function IsLike(l As Object, r As Object) As Boolean
            If IsNullValue(l) OrElse IsNullValue(r) Then Return False
            Dim pattern = "^" & System.Text.RegularExpressions.Regex.Escape(r.ToString()).Replace("%", ".*").Replace("_", ".") & "$"
            Return System.Text.RegularExpressions.Regex.IsMatch(l.ToString(), pattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.Singleline)
        End Function
    End Class

    ''' <summary>
    ''' Reads criteria text: [Prop] op value, Not, And/Or, parentheses, function calls such as
    ''' Contains([Prop], ?), ? for the parameters in order.
    ''' </summary>
    Friend Class CriteriaParser
        Private ReadOnly _tokens As New List(Of String)
        Private ReadOnly _parameters() As Object
        Private _pos As Integer
        Private _paramIndex As Integer

        Public Sub New(text As String, parameters() As Object)
            _parameters = parameters
            Tokenize(If(text, ""))
        End Sub

        Private Sub Tokenize(text As String)
            Dim i = 0
            While i < text.Length
                Dim c = text(i)
                If Char.IsWhiteSpace(c) Then
                    i += 1
                ElseIf c = "["c Then
                    Dim j = text.IndexOf("]"c, i)
                    _tokens.Add(text.Substring(i, j - i + 1)) : i = j + 1
                ElseIf c = "'"c Then
                    Dim sb As New StringBuilder("'")
                    i += 1
                    While i < text.Length
                        If text(i) = "'"c Then
                            If i + 1 < text.Length AndAlso text(i + 1) = "'"c Then
                                sb.Append("'"c) : i += 2 : Continue While
                            End If
                            Exit While
                        End If
                        sb.Append(text(i)) : i += 1
                    End While
                    _tokens.Add(sb.ToString()) : i += 1
                ElseIf c = "#"c Then
                    Dim j = text.IndexOf("#"c, i + 1)
                    _tokens.Add(text.Substring(i, j - i + 1)) : i = j + 1
                ElseIf "<>=!".IndexOf(c) >= 0 Then
                    If i + 1 < text.Length AndAlso "<>=".IndexOf(text(i + 1)) >= 0 AndAlso text.Substring(i, 2) <> "=<" Then
                        _tokens.Add(text.Substring(i, 2)) : i += 2
                    Else
                        _tokens.Add(c.ToString()) : i += 1
                    End If
                ElseIf "(),?".IndexOf(c) >= 0 Then
                    _tokens.Add(c.ToString()) : i += 1
                Else
                    Dim j = i
                    While j < text.Length AndAlso Not Char.IsWhiteSpace(text(j)) AndAlso "()[],'<>=!#?".IndexOf(text(j)) < 0
                        j += 1
                    End While
                    _tokens.Add(text.Substring(i, j - i)) : i = j
                End If
            End While
        End Sub

        Private Function Peek() As String
            Return If(_pos < _tokens.Count, _tokens(_pos), Nothing)
        End Function

        Private Function IsWord(w As String) As Boolean
            Return String.Equals(Peek(), w, StringComparison.OrdinalIgnoreCase)
        End Function

        Private Sub Expect(t As String)
            If Not IsWord(t) Then Throw New FormatException("Criteria text: '" & t & "' expected.")
            _pos += 1
        End Sub

        Public Function ParseAll() As CriteriaOperator
            If _tokens.Count = 0 Then Return Nothing
            Dim result = ParseOr()
            If _pos < _tokens.Count Then Throw New FormatException("Criteria text: unexpected '" & Peek() & "'.")
            Return result
        End Function

        Private Function ParseOr() As CriteriaOperator
            Dim left = ParseAnd()
            While IsWord("Or") OrElse IsWord("||")
                _pos += 1
                left = GroupOperator.Combine(GroupOperatorType.Or, left, ParseAnd())
            End While
            Return left
        End Function

        Private Function ParseAnd() As CriteriaOperator
            Dim left = ParseNot()
            While IsWord("And") OrElse IsWord("&&")
                _pos += 1
                left = GroupOperator.Combine(GroupOperatorType.And, left, ParseNot())
            End While
            Return left
        End Function

        Private Function ParseNot() As CriteriaOperator
            If IsWord("Not") OrElse IsWord("!") Then
                _pos += 1
                Return New UnaryOperator(UnaryOperatorType.Not, ParseNot())
            End If
            Return ParseComparison()
        End Function

        Private Function ParseComparison() As CriteriaOperator
            Dim left = ParseOperand()
            Dim t = Peek()
            If t Is Nothing Then Return left
            Select Case t.ToLowerInvariant()
                Case "=", "==" : _pos += 1 : Return New BinaryOperator(left, ParseOperand(), BinaryOperatorType.Equal)
                Case "<>", "!=" : _pos += 1 : Return New BinaryOperator(left, ParseOperand(), BinaryOperatorType.NotEqual)
                Case ">" : _pos += 1 : Return New BinaryOperator(left, ParseOperand(), BinaryOperatorType.Greater)
                Case "<" : _pos += 1 : Return New BinaryOperator(left, ParseOperand(), BinaryOperatorType.Less)
                Case ">=" : _pos += 1 : Return New BinaryOperator(left, ParseOperand(), BinaryOperatorType.GreaterOrEqual)
                Case "<=" : _pos += 1 : Return New BinaryOperator(left, ParseOperand(), BinaryOperatorType.LessOrEqual)
                Case "like" : _pos += 1 : Return New BinaryOperator(left, ParseOperand(), BinaryOperatorType.Like)
            End Select
            Return left
        End Function

        Private Function ParseOperand() As CriteriaOperator
            Dim t = Peek()
            If t Is Nothing Then Throw New FormatException("Criteria text ends too soon.")
            _pos += 1
            If t = "(" Then
                Dim inner = ParseOr()
                Expect(")")
                Return inner
            End If
            If t.StartsWith("[") Then Return New OperandProperty(t.Substring(1, t.Length - 2))
            If t.StartsWith("'") Then Return New OperandValue(t.Substring(1))
            If t.StartsWith("#") Then Return New OperandValue(DateTime.Parse(t.Trim("#"c), CultureInfo.InvariantCulture))
            If t = "?" Then
                Dim v = If(_parameters IsNot Nothing AndAlso _paramIndex < _parameters.Length, _parameters(_paramIndex), Nothing)
                _paramIndex += 1
                Return New OperandValue(v)
            End If
            If t.Equals("Null", StringComparison.OrdinalIgnoreCase) Then Return New OperandValue(Nothing)
            If t.Equals("True", StringComparison.OrdinalIgnoreCase) Then Return New OperandValue(True)
            If t.Equals("False", StringComparison.OrdinalIgnoreCase) Then Return New OperandValue(False)
            Dim fn As FunctionOperatorType
            If IsWord("(") AndAlso [Enum].TryParse(t, True, fn) Then
                _pos += 1
                Dim args As New List(Of CriteriaOperator)
                While Not IsWord(")")
                    args.Add(ParseOr())
                    If IsWord(",") Then _pos += 1
                End While
                Expect(")")
                Return New FunctionOperator(fn, args.ToArray())
            End If
            Dim n As Decimal
            If Decimal.TryParse(t.TrimEnd("m"c, "M"c), NumberStyles.Any, CultureInfo.InvariantCulture, n) Then
                Dim i As Integer
                If Integer.TryParse(t, NumberStyles.Integer, CultureInfo.InvariantCulture, i) Then Return New OperandValue(i)
                Return New OperandValue(CDbl(n))
            End If
            ' A bare name is a property.
            Return New OperandProperty(t)
        End Function
    End Class

End Namespace
