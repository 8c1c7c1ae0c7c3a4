' Builds a tree of search criteria and converts it to and from a compact text form. Each node
' pairs an operator with an ordered list of values: a raw string for leaves, and child nodes for
' comparisons and groups. The static Create functions build nodes in the order the text form
' expects. ConvertToExpression walks the tree recursively, escaping leaf text so that it cannot
' collide with the syntax. RevertFromExpression splits text at top-level commas, rebuilds the
' children and checks argument counts, so any text it accepts comes back in the same shape
' ConvertToExpression writes.
Imports System.Text


''' <summary>
''' Each instance is one node. Constant and Identifier hold their string in Values(0), comparison
''' and test nodes hold child nodes at fixed positions, and the four group operators hold any number
''' of child nodes.
''' </summary>
Public Class EvvaLinCriteria

	''' <summary>
	''' Empty stands for no criteria: ConvertPortionToString writes it as an empty string,
	''' RevertPartialExpression reads an empty string back as Empty, and IsNullOrEmpty treats it the
	''' same as Nothing.
	''' </summary>
	Enum CriteriaOperators
		Empty
		Constant
		Identifier
		Equals
		NotEquals
		GreaterThan
		LessThan
		GreaterThanEqual
		LessThanEqual
		IsBetween
		IsNotBetween
		Contains
		DoesNotContain
		BeginsWith
		EndsWidth
		IsLike
		IsNotLike
		IsAnyOf
		IsNoneOf
		IsBlank
		IsNotBlank
		CriteriaAnd
		CriteriaOr
		NotAnd
		NotOr
	End Enum

	Property CriteriaOperator As CriteriaOperators
	''' <summary>
	''' The initializer gives every instance its own list before any constructor body runs, so the
	''' constructors can add to it directly.
	''' </summary>
	Property Values As New List(Of Object)

	'Group Identifier = AND GP1, [GP]=OR

	Public Sub New()
		' Values stays empty here, which is consistent with Empty having nothing to write.
		Me.CriteriaOperator = CriteriaOperators.Empty
	End Sub

	''' <summary>
	''' Arguments are appended in the order given, and that position is what ConvertPortionToString
	''' relies on, for example Values(0) as the left operand and Values(1) as the right.
	''' </summary>
	Public Sub New(op As CriteriaOperators, ParamArray v() As Object)
		Me.CriteriaOperator = op
		' An explicit Nothing passed in place of the whole argument array leaves the node with no
		' values instead of failing.
		If (v IsNot Nothing) Then
			For Each x In v
				Values.Add(x)
			Next
		End If
	End Sub

	''' <summary>
	''' Returns True both for a missing node and for an Empty one, so callers can skip either case
	''' with a single test.
	''' </summary>
	Public Shared Function IsNullOrEmpty(ltc As EvvaLinCriteria) As Boolean
		If (ltc Is Nothing) Then
			Return True
		ElseIf (ltc.CriteriaOperator = CriteriaOperators.Empty) Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' The value is stored unescaped; escaping happens only when the tree is written out.
	''' </summary>
	Public Shared Function CreateCriteriaConstant(value As String) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.Constant, value)
	End Function

	Public Shared Function CreateCriteriaIdentifier(value As String) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.Identifier, value)
	End Function

	Public Shared Function CreateCriteriaEquals(lhv As EvvaLinCriteria, rhv As EvvaLinCriteria) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.Equals, lhv, rhv)
	End Function

	''' <summary>
	''' Shorthand for the usual shape: CreateCriteriaEquals("Name", "Bob") builds EQ with an
	''' Identifier and a Constant child, written as EQ(`Name`,"Bob").
	''' </summary>
	Public Shared Function CreateCriteriaEquals(identifier As String, value As String) As EvvaLinCriteria
		Return EvvaLinCriteria.CreateCriteriaEquals(EvvaLinCriteria.CreateCriteriaIdentifier(identifier), EvvaLinCriteria.CreateCriteriaConstant(value))
	End Function

	Public Shared Function CreateCriteriaNotEquals(lhv As EvvaLinCriteria, rhv As EvvaLinCriteria) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.NotEquals, lhv, rhv)
	End Function

	Public Shared Function CreateCriteriaNotEquals(identifier As String, value As String) As EvvaLinCriteria
		Return EvvaLinCriteria.CreateCriteriaNotEquals(EvvaLinCriteria.CreateCriteriaIdentifier(identifier), EvvaLinCriteria.CreateCriteriaConstant(value))
	End Function

	Public Shared Function CreateCriteriaGreaterThan(lhv As EvvaLinCriteria, rhv As EvvaLinCriteria) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.GreaterThan, lhv, rhv)
	End Function

	Public Shared Function CreateCriteriaGreaterThan(identifier As String, value As String) As EvvaLinCriteria
		Return EvvaLinCriteria.CreateCriteriaGreaterThan(EvvaLinCriteria.CreateCriteriaIdentifier(identifier), EvvaLinCriteria.CreateCriteriaConstant(value))
	End Function

	Public Shared Function CreateCriteriaLessThan(lhv As EvvaLinCriteria, rhv As EvvaLinCriteria) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.LessThan, lhv, rhv)
	End Function

	Public Shared Function CreateCriteriaLessThan(identifier As String, value As String) As EvvaLinCriteria
		Return EvvaLinCriteria.CreateCriteriaLessThan(EvvaLinCriteria.CreateCriteriaIdentifier(identifier), EvvaLinCriteria.CreateCriteriaConstant(value))
	End Function

	Public Shared Function CreateCriteriaGreaterThanEqual(lhv As EvvaLinCriteria, rhv As EvvaLinCriteria) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.GreaterThanEqual, lhv, rhv)
	End Function

	Public Shared Function CreateCriteriaGreaterThanEqual(identifier As String, value As String) As EvvaLinCriteria
		Return EvvaLinCriteria.CreateCriteriaGreaterThanEqual(EvvaLinCriteria.CreateCriteriaIdentifier(identifier), EvvaLinCriteria.CreateCriteriaConstant(value))
	End Function

	Public Shared Function CreateCriteriaLessThanEqual(lhv As EvvaLinCriteria, rhv As EvvaLinCriteria) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.LessThanEqual, lhv, rhv)
	End Function

	Public Shared Function CreateCriteriaLessThanEqual(identifier As String, value As String) As EvvaLinCriteria
		Return EvvaLinCriteria.CreateCriteriaLessThanEqual(EvvaLinCriteria.CreateCriteriaIdentifier(identifier), EvvaLinCriteria.CreateCriteriaConstant(value))
	End Function

	''' <summary>
	''' Unlike the other comparisons, this takes three nodes (the field, then the lower and upper
	''' bound), and these become BET(field,low,high) in the text form.
	''' </summary>
	Public Shared Function CreateCriteriaIsBetween(fieldName As EvvaLinCriteria, lhv As EvvaLinCriteria, rhv As EvvaLinCriteria) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.IsBetween, fieldName, lhv, rhv)
	End Function

	''' <summary>
	''' Stores exactly the two nodes given; RevertPartialExpression likewise accepts NBET only with
	''' two arguments, so the two sides agree.
	''' </summary>
	Public Shared Function CreateCriteriaIsNotBetween(lhv As EvvaLinCriteria, rhv As EvvaLinCriteria) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.IsNotBetween, lhv, rhv)
	End Function

	Public Shared Function CreateCriteriaContains(lhv As EvvaLinCriteria, rhv As EvvaLinCriteria) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.Contains, lhv, rhv)
	End Function

	Public Shared Function CreateCriteriaDoesNotContain(lhv As EvvaLinCriteria, rhv As EvvaLinCriteria) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.DoesNotContain, lhv, rhv)
	End Function

	Public Shared Function CreateCriteriaBeginsWith(lhv As EvvaLinCriteria, rhv As EvvaLinCriteria) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.BeginsWith, lhv, rhv)
	End Function

	Public Shared Function CreateCriteriaEndsWidth(lhv As EvvaLinCriteria, rhv As EvvaLinCriteria) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.EndsWidth, lhv, rhv)
	End Function

	Public Shared Function CreateCriteriaIsLike(lhv As EvvaLinCriteria, rhv As EvvaLinCriteria) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.IsLike, lhv, rhv)
	End Function

	Public Shared Function CreateCriteriaIsNotLike(lhv As EvvaLinCriteria, rhv As EvvaLinCriteria) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.IsNotLike, lhv, rhv)
	End Function

	Public Shared Function CreateCriteriaIsAnyOf(lhv As EvvaLinCriteria, rhv As EvvaLinCriteria) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.IsAnyOf, lhv, rhv)
	End Function

	Public Shared Function CreateCriteriaIsNoneOf(lhv As EvvaLinCriteria, rhv As EvvaLinCriteria) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.IsNoneOf, lhv, rhv)
	End Function

	''' <summary>
	''' Blank tests take a single operand, written as BLANK(x) and read back only when exactly one
	''' argument is present.
	''' </summary>
	Public Shared Function CreateCriteriaIsBlank(lhv As EvvaLinCriteria) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.IsBlank, lhv)
	End Function

	Public Shared Function CreateCriteriaIsNotBlank(lhv As EvvaLinCriteria) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.IsNotBlank, lhv)
	End Function

	Public Shared Function CreateCriteriaCriteriaAnd(ParamArray v() As Object) As EvvaLinCriteria
		' v is handed on as the argument array itself, so each element becomes its own value. The
		' same holds for resultList.ToArray, since a EvvaLinCriteria array widens to an Object
		' array.
		Return New EvvaLinCriteria(CriteriaOperators.CriteriaAnd, v)
	End Function

	''' <summary>
	''' RevertPartialExpression requires at least two children for OR, NAND and NOR but only one for
	''' AND, so a one-child group of these three kinds can be written but is rejected when read
	''' back.
	''' </summary>
	Public Shared Function CreateCriteriaCriteriaOr(ParamArray v() As Object) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.CriteriaOr, v)
	End Function

	Public Shared Function CreateCriteriaNotAnd(ParamArray v() As Object) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.NotAnd, v)
	End Function

	Public Shared Function CreateCriteriaNotOr(ParamArray v() As Object) As EvvaLinCriteria
		Return New EvvaLinCriteria(CriteriaOperators.NotOr, v)
	End Function

	''' <summary>
	''' Appends one child to an existing group node. Because Values is a list, groups can be grown
	''' after construction, for example by adding conditions in a loop.
	''' </summary>
	Public Sub AddGroupOperationValue(ltc As EvvaLinCriteria)
		If (Me.CriteriaOperator = CriteriaOperators.CriteriaAnd OrElse Me.CriteriaOperator = CriteriaOperators.CriteriaOr OrElse Me.CriteriaOperator = CriteriaOperators.NotAnd OrElse Me.CriteriaOperator = CriteriaOperators.NotOr) Then
			Values.Add(ltc)
		Else
			' A comparison or leaf node has fixed positions, so appending to one is refused.
			Throw New Exception("Invalid operator for AddGroupOperationValue")
		End If
	End Sub


	''' <summary>
	''' The ampersand is replaced first, so the ampersands introduced by the later replacements are
	''' not escaped again. After this step the text holds no quote, backtick, comma or parenthesis,
	''' which is what lets the parser count parentheses and split on commas without tracking quotes.
	''' </summary>
	Private Shared Function EncodeString(s As String) As String
		s = s.Replace("&", "&a;")
		s = s.Replace("""", "&q;")
		s = s.Replace(",", "&c;")
		s = s.Replace("(", "&l;")
		s = s.Replace(")", "&r;")
		s = s.Replace("`", "&t;")
		Return s
	End Function

	''' <summary>
	''' Runs the replacements in reverse, with the ampersand last. For example, the original text
	''' "&amp;c;" is encoded as "&amp;a;c;", which contains no "&amp;c;", and it becomes "&amp;c;"
	''' again only in the final step. Decoding the ampersand first would turn it into a comma.
	''' </summary>
	Private Shared Function DecodeString(s As String) As String
		s = s.Replace("&t;", "`")
		s = s.Replace("&q;", """")
		s = s.Replace("&c;", ",")
		s = s.Replace("&l;", "(")
		s = s.Replace("&r;", ")")
		s = s.Replace("&a;", "&")
		Return s
	End Function

	''' <summary>
	''' Writes one node and, through recursion, its whole subtree. Leaves are wrapped in delimiters
	''' and every other node becomes NAME(arg,arg,...), with no spaces anywhere.
	''' </summary>
	Private Shared Function ConvertPortionToString(ltc As EvvaLinCriteria) As String
		Dim sb As New StringBuilder
		Dim Val As String
		Dim isMultipleValues As Boolean = False

		' Each branch reads Values by index, so a node with fewer values than its operator uses
		' fails with an out-of-range error.
		Select Case ltc.CriteriaOperator
			Case CriteriaOperators.Empty
				Return ""

			Case CriteriaOperators.Constant
				' ToString is applied to whatever object is stored, then escaped, so
				' Constant("a,b") is written as "a&c;b".
				Val = EvvaLinCriteria.EncodeString(ltc.Values(0).ToString)
				sb.AppendFormat("""{0}""", Val)

			Case CriteriaOperators.Identifier
				Val = EvvaLinCriteria.EncodeString(ltc.Values(0).ToString)
				' Backticks mark identifiers and double quotes mark constants;
				' RevertPartialExpression tells the two leaf kinds apart by these delimiters
				' alone.
				sb.AppendFormat("`{0}`", Val)

			Case CriteriaOperators.Equals
				' Comparison nodes expect their operands as EvvaLinCriteria at fixed positions,
				' normally an identifier then a constant. Extra values are ignored when writing.
				sb.AppendFormat("EQ({0},{1})",
								ConvertPortionToString(ltc.Values(0)),
								ConvertPortionToString(ltc.Values(1)))

			Case CriteriaOperators.NotEquals
				sb.AppendFormat("NE({0},{1})",
								ConvertPortionToString(ltc.Values(0)),
								ConvertPortionToString(ltc.Values(1)))

			Case CriteriaOperators.GreaterThan
				sb.AppendFormat("GT({0},{1})",
								ConvertPortionToString(ltc.Values(0)),
								ConvertPortionToString(ltc.Values(1)))

			Case CriteriaOperators.LessThan
				sb.AppendFormat("LT({0},{1})",
								ConvertPortionToString(ltc.Values(0)),
								ConvertPortionToString(ltc.Values(1)))

			Case CriteriaOperators.GreaterThanEqual
				sb.AppendFormat("GTE({0},{1})",
								ConvertPortionToString(ltc.Values(0)),
								ConvertPortionToString(ltc.Values(1)))

			Case CriteriaOperators.LessThanEqual
				sb.AppendFormat("LTE({0},{1})",
								ConvertPortionToString(ltc.Values(0)),
								ConvertPortionToString(ltc.Values(1)))

			' The only comparison that writes three operands, in the order field, lower bound,
			' upper bound.
			Case CriteriaOperators.IsBetween
				sb.AppendFormat("BET({0},{1},{2})",
								ConvertPortionToString(ltc.Values(0)),
								ConvertPortionToString(ltc.Values(1)),
								ConvertPortionToString(ltc.Values(2)))

			Case CriteriaOperators.IsNotBetween
				sb.AppendFormat("NBET({0},{1})",
								ConvertPortionToString(ltc.Values(0)),
								ConvertPortionToString(ltc.Values(1)))

			Case CriteriaOperators.Contains
				sb.AppendFormat("CON({0},{1})",
								ConvertPortionToString(ltc.Values(0)),
								ConvertPortionToString(ltc.Values(1)))

			Case CriteriaOperators.DoesNotContain
				sb.AppendFormat("NCON({0},{1})",
								ConvertPortionToString(ltc.Values(0)),
								ConvertPortionToString(ltc.Values(1)))

			Case CriteriaOperators.BeginsWith
				sb.AppendFormat("BEG({0},{1})",
								ConvertPortionToString(ltc.Values(0)),
								ConvertPortionToString(ltc.Values(1)))

			Case CriteriaOperators.EndsWidth
				sb.AppendFormat("END({0},{1})",
								ConvertPortionToString(ltc.Values(0)),
								ConvertPortionToString(ltc.Values(1)))

			Case CriteriaOperators.IsLike
				sb.AppendFormat("LIK({0},{1})",
								ConvertPortionToString(ltc.Values(0)),
								ConvertPortionToString(ltc.Values(1)))

			Case CriteriaOperators.IsNotLike
				sb.AppendFormat("NLIK({0},{1})",
								ConvertPortionToString(ltc.Values(0)),
								ConvertPortionToString(ltc.Values(1)))

			Case CriteriaOperators.IsAnyOf
				sb.AppendFormat("ANY({0},{1})",
								ConvertPortionToString(ltc.Values(0)),
								ConvertPortionToString(ltc.Values(1)))

			Case CriteriaOperators.IsNoneOf
				sb.AppendFormat("NON({0},{1})",
								ConvertPortionToString(ltc.Values(0)),
								ConvertPortionToString(ltc.Values(1)))

			Case CriteriaOperators.IsBlank
				sb.AppendFormat("BLANK({0})",
								ConvertPortionToString(ltc.Values(0)))

			Case CriteriaOperators.IsNotBlank
				sb.AppendFormat("NBLANK({0})",
								ConvertPortionToString(ltc.Values(0)))

			' isMultipleValues puts a comma before every child except the first: three children
			' give AND(a,b,c), and a group with no children gives AND().
			Case CriteriaOperators.CriteriaAnd
				sb.Append("AND(")
				' Every value of a group must be a EvvaLinCriteria. Any other object fails the
				' conversion at runtime.
				For Each crit As EvvaLinCriteria In ltc.Values
					If (isMultipleValues) Then
						sb.Append(",")
					End If

					sb.Append(ConvertPortionToString(crit))
					isMultipleValues = True
				Next
				sb.Append(")")

			Case CriteriaOperators.CriteriaOr
				sb.Append("OR(")
				For Each crit As EvvaLinCriteria In ltc.Values
					If (isMultipleValues) Then
						sb.Append(",")
					End If

					sb.Append(ConvertPortionToString(crit))
					isMultipleValues = True
				Next
				sb.Append(")")

			Case CriteriaOperators.NotAnd
				sb.Append("NAND(")
				For Each crit As EvvaLinCriteria In ltc.Values
					If (isMultipleValues) Then
						sb.Append(",")
					End If

					sb.Append(ConvertPortionToString(crit))
					isMultipleValues = True
				Next
				sb.Append(")")

			Case CriteriaOperators.NotOr
				sb.Append("NOR(")
				For Each crit As EvvaLinCriteria In ltc.Values
					If (isMultipleValues) Then
						sb.Append(",")
					End If

					sb.Append(ConvertPortionToString(crit))
					isMultipleValues = True
				Next
				sb.Append(")")

		End Select

		Return sb.ToString
	End Function

	''' <summary>
	''' Entry point for writing. For example, an AND of EQ(Name, Bob) and IsBlank(City) yields
	''' AND(EQ(`Name`,"Bob"),BLANK(`City`)).
	''' </summary>
	Public Function ConvertToExpression() As String
		Return EvvaLinCriteria.ConvertPortionToString(Me)
	End Function

	''' <summary>
	''' Parses one expression into one node. Leaves are recognised by their delimiters, and every
	''' other form is NAME(...) whose arguments are parsed recursively and then passed to the
	''' matching Create function.
	''' </summary>
	Private Shared Function RevertPartialExpression(expression As String) As EvvaLinCriteria
		Dim resultList As New List(Of EvvaLinCriteria)
		Dim sb As New System.Text.StringBuilder
		Dim parenthesisCount As Integer = 0

		' This is how an Empty child, written as an empty string, reads back as Empty.
		If (String.IsNullOrEmpty(expression)) Then
			Return New EvvaLinCriteria With {.CriteriaOperator = CriteriaOperators.Empty}
		ElseIf (expression.StartsWith("`") AndAlso expression.EndsWith("`")) Then
			'Identifier
			expression = DecodeString(expression.Trim("`"c))
			Return EvvaLinCriteria.CreateCriteriaIdentifier(expression)
		ElseIf (expression.StartsWith("""") AndAlso expression.EndsWith("""")) Then
			'Constant
			expression = DecodeString(expression.Trim(""""c))
			Return EvvaLinCriteria.CreateCriteriaConstant(expression)
		Else
			'Operator statement
			'Find first (
			Dim firstParanthesis As Integer = expression.IndexOf("(")
			If (firstParanthesis = -1) Then
				Throw New Exception(String.Format("Expression {0} missing starting (", expression))
			End If

			' The outer closing parenthesis must be the last character, because the content is cut
			' by position rather than by matching.
			If (Not expression.EndsWith(")")) Then
				Throw New Exception(String.Format("Expression {0} missing ending )", expression))
			End If

			Dim operation As String = expression.Substring(0, firstParanthesis)
			' This cuts off the name, the opening parenthesis and the final closing parenthesis.
			' For "EQ(x,y)", with length 7 and the parenthesis at index 2, it takes Substring(3,
			' 3), giving "x,y".
			Dim content As String = expression.Substring(firstParanthesis + 1, expression.Length - firstParanthesis - 2)
			' Scans the content one character at a time while tracking nesting depth, so commas
			' inside a nested call stay in that argument's text.
			For i As Integer = 0 To content.Length - 1
				Select Case content(i)
					Case "("c
						parenthesisCount += 1
						sb.Append(content(i))

					Case ")"c
						parenthesisCount -= 1
						sb.Append(content(i))

					Case ","c
						' Only a comma at depth zero ends an argument. In
						' AND(EQ(`A`,"1"),NE(`B`,"2")) the comma inside EQ is kept, the comma
						' between EQ(...) and NE(...) splits, and the result is two arguments.
						If (parenthesisCount = 0) Then
							' Each completed argument is parsed recursively before the scan
							' continues, so nested errors surface as exceptions from the innermost
							' level.
							resultList.Add(EvvaLinCriteria.RevertPartialExpression(sb.ToString))
							sb.Clear()
						Else
							sb.Append(content(i))
						End If

					Case Else
						sb.Append(content(i))
				End Select
			Next
			' Text after the last top-level comma becomes the final argument. When nothing remains
			' after that comma, the final argument is read as an Empty criteria.
			If (sb.Length > 0 OrElse resultList.Count > 0) Then
				' With empty content such as AND() nothing is added, leaving zero arguments for
				' the count checks below to reject.
				resultList.Add(EvvaLinCriteria.RevertPartialExpression(sb.ToString))
			End If

			' Operator names are matched without regard to case, so eq(...) reads the same as
			' EQ(...).
			Select Case operation.ToUpper
				Case "EQ"
					' Each comparison checks that its argument count matches the number of values
					' ConvertPortionToString writes for that operator, so malformed text fails
					' here instead of producing a node that would break during writing.
					If (resultList.Count <> 2) Then
						Throw New Exception("Equal condition requires 2 arguments")
					End If
					Return EvvaLinCriteria.CreateCriteriaEquals(resultList(0), resultList(1))

				Case "NE"
					If (resultList.Count <> 2) Then
						Throw New Exception("Not Equal condition requires 2 arguments")
					End If
					Return EvvaLinCriteria.CreateCriteriaNotEquals(resultList(0), resultList(1))

				Case "GT"
					If (resultList.Count <> 2) Then
						Throw New Exception("Greater Than condition requires 2 arguments")
					End If
					Return EvvaLinCriteria.CreateCriteriaGreaterThan(resultList(0), resultList(1))

				Case "LT"
					If (resultList.Count <> 2) Then
						Throw New Exception("Less Than condition requires 2 arguments")
					End If
					Return EvvaLinCriteria.CreateCriteriaLessThan(resultList(0), resultList(1))

				Case "GTE"
					If (resultList.Count <> 2) Then
						Throw New Exception("Greater Than Equal condition requires 2 arguments")
					End If
					Return EvvaLinCriteria.CreateCriteriaGreaterThanEqual(resultList(0), resultList(1))

				Case "LTE"
					If (resultList.Count <> 2) Then
						Throw New Exception("Less Than Equal condition requires 2 arguments")
					End If
					Return EvvaLinCriteria.CreateCriteriaLessThanEqual(resultList(0), resultList(1))

				Case "BET"
					' BET is the only comparison that takes three arguments, matching the field
					' and the two bounds.
					If (resultList.Count <> 3) Then
						Throw New Exception("Between condition requires 3 arguments")
					End If
					Return EvvaLinCriteria.CreateCriteriaIsBetween(resultList(0), resultList(1), resultList(2))

				Case "NBET"
					If (resultList.Count <> 2) Then
						Throw New Exception("Not Between condition requires 2 arguments")
					End If
					Return EvvaLinCriteria.CreateCriteriaIsNotBetween(resultList(0), resultList(1))

				Case "CON"
					If (resultList.Count <> 2) Then
						Throw New Exception("Contain condition requires 2 arguments")
					End If
					Return EvvaLinCriteria.CreateCriteriaContains(resultList(0), resultList(1))

				Case "NCON"
					If (resultList.Count <> 2) Then
						Throw New Exception("Not Contain condition requires 2 arguments")
					End If
					Return EvvaLinCriteria.CreateCriteriaDoesNotContain(resultList(0), resultList(1))

				Case "BEG"
					If (resultList.Count <> 2) Then
						Throw New Exception("Begins condition requires 2 arguments")
					End If
					Return EvvaLinCriteria.CreateCriteriaBeginsWith(resultList(0), resultList(1))

				Case "END"
					If (resultList.Count <> 2) Then
						Throw New Exception("End condition requires 2 arguments")
					End If
					Return EvvaLinCriteria.CreateCriteriaEndsWidth(resultList(0), resultList(1))

				Case "LIK"
					If (resultList.Count <> 2) Then
						Throw New Exception("Like condition requires 2 arguments")
					End If
					Return EvvaLinCriteria.CreateCriteriaIsLike(resultList(0), resultList(1))

				Case "NLIK"
					If (resultList.Count <> 2) Then
						Throw New Exception("Not Like condition requires 2 arguments")
					End If
					Return EvvaLinCriteria.CreateCriteriaIsNotLike(resultList(0), resultList(1))

				Case "ANY"
					If (resultList.Count <> 2) Then
						Throw New Exception("Any condition requires 2 arguments")
					End If
					Return EvvaLinCriteria.CreateCriteriaIsAnyOf(resultList(0), resultList(1))

				Case "NON"
					If (resultList.Count <> 2) Then
						Throw New Exception("None condition requires 2 arguments")
					End If
					Return EvvaLinCriteria.CreateCriteriaIsNoneOf(resultList(0), resultList(1))

				Case "BLANK"
					If (resultList.Count <> 1) Then
						Throw New Exception("Blank condition requires 1 argument")
					End If
					Return EvvaLinCriteria.CreateCriteriaIsBlank(resultList(0))

				Case "NBLANK"
					If (resultList.Count <> 1) Then
						Throw New Exception("Not Blank condition requires 1 argument")
					End If
					Return EvvaLinCriteria.CreateCriteriaIsNotBlank(resultList(0))

				Case "AND"
					' AND is accepted with a single condition.
					If (resultList.Count < 1) Then
						Throw New Exception("And requires at least 1 condition")
					End If
					Return EvvaLinCriteria.CreateCriteriaCriteriaAnd(resultList.ToArray)

				Case "OR"
					' OR, NAND and NOR each need at least two conditions.
					If (resultList.Count < 2) Then
						Throw New Exception("Or requires at least 2 conditions")
					End If
					Return EvvaLinCriteria.CreateCriteriaCriteriaOr(resultList.ToArray)

				Case "NAND"
					If (resultList.Count < 2) Then
						Throw New Exception("Not And requires at least 2 conditions")
					End If
					Return EvvaLinCriteria.CreateCriteriaNotAnd(resultList.ToArray)

				Case "NOR"
					If (resultList.Count < 2) Then
						Throw New Exception("Not Or requires at least 2 conditions")
					End If
					Return EvvaLinCriteria.CreateCriteriaNotOr(resultList.ToArray)

				Case Else
					' Unknown names, including names that differ only by added spaces, end parsing
					' with this exception.
					Throw New Exception("Invalid operation code: " & operation)
			End Select
		End If
	End Function

	''' <summary>
	''' Inverse of ConvertToExpression: writing a tree and reading the text back gives nodes with
	''' the same operators, values and order. An empty string gives an Empty node.
	''' </summary>
	Public Shared Function RevertFromExpression(expression As String) As EvvaLinCriteria
		Return EvvaLinCriteria.RevertPartialExpression(expression)
	End Function

End Class
