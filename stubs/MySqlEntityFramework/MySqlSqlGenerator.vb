' Stand-in for the SQL generation of MySQL Connector/NET's Entity Framework provider: writes MySQL
' text for Entity Framework's query, insert, update and delete command trees.
'
' Every relational node becomes a SELECT; a node's input is a derived table aliased with the
' binding's variable name. Columns are flat: a column reached through nested rows (the output of
' a join) is named by its path, so that var.Extent1.Name is `var`.`Extent1_Name`.
' Values of insert, update and delete commands are parameters. A parameter may reach the server
' as text (EvvaLin's connection wrapper sends each value's ToString), so date and boolean query
' parameters are read back from that text as well.
Imports System.Globalization
Imports System.Text

Public Class MySqlSqlGenerator

    Private Const ScalarColumn As String = "X"

    ''' <summary>
    ''' The parameters the generated text uses for the values of an insert, update or delete.
    ''' </summary>
    Public ReadOnly Property ValueParameters As New List(Of KeyValuePair(Of String, Object))

    Private ReadOnly _renames As New Dictionary(Of String, String)
    Private _parameterTypes As New Dictionary(Of String, TypeUsage)
    Private _dmlTarget As String
    Private _aliasCount As Integer

    Public Function Generate(tree As DbCommandTree) As String
        For Each parameter In tree.Parameters
            _parameterTypes(parameter.Key) = parameter.Value
        Next
        If TypeOf tree Is DbQueryCommandTree Then
            Return Relational(CType(tree, DbQueryCommandTree).Query)
        ElseIf TypeOf tree Is DbInsertCommandTree Then
            Return Insert(CType(tree, DbInsertCommandTree))
        ElseIf TypeOf tree Is DbUpdateCommandTree Then
            Return Update(CType(tree, DbUpdateCommandTree))
        ElseIf TypeOf tree Is DbDeleteCommandTree Then
            Return Delete(CType(tree, DbDeleteCommandTree))
        End If
        Throw New NotSupportedException("The MySQL provider does not translate " & tree.GetType().Name & ".")
    End Function

#Region " Insert, update, delete "

    Private Function Insert(tree As DbInsertCommandTree) As String
        Dim table As String = TableName(tree.Target)
        _dmlTarget = tree.Target.VariableName
        Dim columns As New List(Of String)
        Dim values As New List(Of String)
        Dim valueByColumn As New Dictionary(Of String, String)
        For Each clause As DbSetClause In tree.SetClauses
            Dim column As String = CType(clause.Property, DbPropertyExpression).Property.Name
            Dim value As String = Expr(clause.Value)
            columns.Add(Q(column))
            values.Add(value)
            valueByColumn(column) = value
        Next
        Dim sql As New StringBuilder
        sql.Append("INSERT INTO ").Append(table).Append(" (").Append(String.Join(", ", columns)).Append(") VALUES (").Append(String.Join(", ", values)).Append(")")

        If tree.Returning IsNot Nothing Then
            ' The generated key: the identity column is the server's last insert id, other key
            ' columns are the values just written.
            Dim keyConditions As New List(Of String)
            For Each key As EdmMember In CType(tree.Target.VariableType.EdmType, EntityTypeBase).KeyMembers
                Dim keyProperty = TryCast(key, EdmProperty)
                If keyProperty IsNot Nothing AndAlso keyProperty.StoreGeneratedPattern = StoreGeneratedPattern.Identity Then
                    keyConditions.Add(Q(key.Name) & " = LAST_INSERT_ID()")
                ElseIf valueByColumn.ContainsKey(key.Name) Then
                    keyConditions.Add(Q(key.Name) & " = " & valueByColumn(key.Name))
                End If
            Next
            sql.Append("; SELECT ").Append(String.Join(", ", ProjectionColumns(tree.Returning))).Append(" FROM ").Append(table)
            sql.Append(" WHERE ROW_COUNT() > 0")
            For Each condition In keyConditions
                sql.Append(" AND ").Append(condition)
            Next
        End If
        Return sql.ToString()
    End Function

    Private Function Update(tree As DbUpdateCommandTree) As String
        Dim table As String = TableName(tree.Target)
        _dmlTarget = tree.Target.VariableName
        Dim sets As New List(Of String)
        For Each clause As DbSetClause In tree.SetClauses
            sets.Add(Q(CType(clause.Property, DbPropertyExpression).Property.Name) & " = " & Expr(clause.Value))
        Next
        Dim predicate As String = Expr(tree.Predicate)
        Dim sql As New StringBuilder
        If sets.Count > 0 Then
            sql.Append("UPDATE ").Append(table).Append(" SET ").Append(String.Join(", ", sets)).Append(" WHERE ").Append(predicate)
        Else
            ' Nothing to write: only the server values below are read.
            sql.Append("SELECT 1 FROM ").Append(table).Append(" WHERE ").Append(predicate)
        End If
        If tree.Returning IsNot Nothing Then
            sql.Append("; SELECT ").Append(String.Join(", ", ProjectionColumns(tree.Returning))).Append(" FROM ").Append(table)
            sql.Append(" WHERE ROW_COUNT() <> 0 AND ").Append(predicate)
        End If
        Return sql.ToString()
    End Function

    Private Function Delete(tree As DbDeleteCommandTree) As String
        Dim table As String = TableName(tree.Target)
        _dmlTarget = tree.Target.VariableName
        Return "DELETE FROM " & table & " WHERE " & Expr(tree.Predicate)
    End Function

    ''' <summary>
    ''' A value of an insert, update or delete as a parameter. Dates and booleans are written as
    ''' MySQL text, so that they read the same however the value is sent.
    ''' </summary>
    Private Function ValueParameter(value As Object) As String
        Dim name As String = "p" & ValueParameters.Count.ToString(CultureInfo.InvariantCulture)
        If TypeOf value Is DateTime Then
            value = CDate(value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        ElseIf TypeOf value Is Boolean Then
            value = If(CBool(value), "1", "0")
        ElseIf TypeOf value Is Decimal OrElse TypeOf value Is Double OrElse TypeOf value Is Single Then
            value = CType(value, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
        End If
        ValueParameters.Add(New KeyValuePair(Of String, Object)(name, value))
        Return "@" & name
    End Function

#End Region

#Region " Relational nodes "

    ''' <summary>
    ''' A collection-valued expression as a complete SELECT statement.
    ''' </summary>
    Private Function Relational(e As DbExpression) As String
        Select Case e.ExpressionKind
            Case DbExpressionKind.Scan
                Return "SELECT * FROM " & TableName(CType(e, DbScanExpression).Target)

            Case DbExpressionKind.Filter
                Dim f = CType(e, DbFilterExpression)
                Return "SELECT * FROM " & From(f.Input) & " WHERE " & Expr(f.Predicate)

            Case DbExpressionKind.Project
                Return Project(CType(e, DbProjectExpression))

            Case DbExpressionKind.Sort
                Dim s = CType(e, DbSortExpression)
                Return "SELECT * FROM " & From(s.Input) & " ORDER BY " & SortKeys(s.SortOrder)

            Case DbExpressionKind.Skip
                Dim k = CType(e, DbSkipExpression)
                Return "SELECT * FROM " & From(k.Input) & " ORDER BY " & SortKeys(k.SortOrder) & " LIMIT " & Expr(k.Count) & ", 18446744073709551615"

            Case DbExpressionKind.Limit
                Dim l = CType(e, DbLimitExpression)
                If l.Argument.ExpressionKind = DbExpressionKind.Sort Then
                    Dim s = CType(l.Argument, DbSortExpression)
                    Return "SELECT * FROM " & From(s.Input) & " ORDER BY " & SortKeys(s.SortOrder) & " LIMIT " & Expr(l.Limit)
                ElseIf l.Argument.ExpressionKind = DbExpressionKind.Skip Then
                    Dim k = CType(l.Argument, DbSkipExpression)
                    Return "SELECT * FROM " & From(k.Input) & " ORDER BY " & SortKeys(k.SortOrder) & " LIMIT " & Expr(k.Count) & ", " & Expr(l.Limit)
                End If
                Return "SELECT * FROM (" & Relational(l.Argument) & ") AS " & Q(NewAlias("Limit")) & " LIMIT " & Expr(l.Limit)

            Case DbExpressionKind.Distinct
                Return "SELECT DISTINCT * FROM (" & Relational(CType(e, DbDistinctExpression).Argument) & ") AS " & Q(NewAlias("Distinct"))

            Case DbExpressionKind.InnerJoin, DbExpressionKind.LeftOuterJoin
                Dim j = CType(e, DbJoinExpression)
                Dim columns As New List(Of String)
                columns.AddRange(BindingColumns(j.Left.VariableName, j.Left.VariableType))
                columns.AddRange(BindingColumns(j.Right.VariableName, j.Right.VariableType))
                Dim kind As String = If(e.ExpressionKind = DbExpressionKind.InnerJoin, " INNER JOIN ", " LEFT OUTER JOIN ")
                Return "SELECT " & String.Join(", ", columns) & " FROM " & From(j.Left) & kind & From(j.Right) & " ON " & Expr(j.JoinCondition)

            Case DbExpressionKind.CrossJoin
                Dim c = CType(e, DbCrossJoinExpression)
                Dim columns As New List(Of String)
                Dim inputs As New List(Of String)
                For Each crossInput As DbExpressionBinding In c.Inputs
                    columns.AddRange(BindingColumns(crossInput.VariableName, crossInput.VariableType))
                    inputs.Add(From(crossInput))
                Next
                Return "SELECT " & String.Join(", ", columns) & " FROM " & String.Join(" CROSS JOIN ", inputs)

            Case DbExpressionKind.GroupBy
                Return GroupBy(CType(e, DbGroupByExpression))

            Case DbExpressionKind.UnionAll
                Dim u = CType(e, DbUnionAllExpression)
                Return "(" & Relational(u.Left) & ") UNION ALL (" & Relational(u.Right) & ")"

            Case DbExpressionKind.Intersect
                Dim i = CType(e, DbIntersectExpression)
                Return "(" & Relational(i.Left) & ") INTERSECT (" & Relational(i.Right) & ")"

            Case DbExpressionKind.Except
                Dim x = CType(e, DbExceptExpression)
                Return "(" & Relational(x.Left) & ") EXCEPT (" & Relational(x.Right) & ")"

            Case DbExpressionKind.NewInstance
                ' A literal collection, such as the single row Entity Framework selects from.
                Dim n = CType(e, DbNewInstanceExpression)
                If n.Arguments.Count = 0 Then
                    Return "SELECT NULL AS " & Q(ScalarColumn) & " FROM DUAL WHERE 1 = 0"
                End If
                Return String.Join(" UNION ALL ", n.Arguments.Select(Function(a) "SELECT " & String.Join(", ", ProjectionColumns(a))))
        End Select
        Throw New NotSupportedException("The MySQL provider does not translate " & e.ExpressionKind.ToString() & " expressions.")
    End Function

    ''' <summary>
    ''' A projection. A sort right below it is kept in the same SELECT, since MySQL does not keep
    ''' the order of a derived table.
    ''' </summary>
    Private Function Project(p As DbProjectExpression) As String
        Dim input As DbExpression = p.Input.Expression
        Dim variable As String = p.Input.VariableName
        If input.ExpressionKind = DbExpressionKind.Sort Then
            Dim s = CType(input, DbSortExpression)
            _renames(s.Input.VariableName) = variable
            Dim columns As String = String.Join(", ", ProjectionColumns(p.Projection))
            Return "SELECT " & columns & " FROM " & From(s.Input.Expression, variable) & " ORDER BY " & SortKeys(s.SortOrder)
        End If

        Dim orderBy As String = ""
        If input.ExpressionKind = DbExpressionKind.Limit Then
            Dim argument = CType(input, DbLimitExpression).Argument
            Dim sortBinding As DbExpressionBinding = Nothing
            Dim sortOrder As IList(Of DbSortClause) = Nothing
            If argument.ExpressionKind = DbExpressionKind.Sort Then
                sortBinding = CType(argument, DbSortExpression).Input
                sortOrder = CType(argument, DbSortExpression).SortOrder
            ElseIf argument.ExpressionKind = DbExpressionKind.Skip Then
                sortBinding = CType(argument, DbSkipExpression).Input
                sortOrder = CType(argument, DbSkipExpression).SortOrder
            End If
            If sortBinding IsNot Nothing Then
                ' The inner statement limits in order; the outer one keeps that order.
                Dim inner As String = Relational(input)
                Dim previous As String = Nothing
                Dim hadPrevious = _renames.TryGetValue(sortBinding.VariableName, previous)
                _renames(sortBinding.VariableName) = variable
                orderBy = " ORDER BY " & SortKeys(sortOrder)
                If hadPrevious Then _renames(sortBinding.VariableName) = previous Else _renames.Remove(sortBinding.VariableName)
                _renames(sortBinding.VariableName) = variable
                Return "SELECT " & String.Join(", ", ProjectionColumns(p.Projection)) & " FROM (" & inner & ") AS " & Q(AliasOf(variable)) & orderBy
            End If
        End If
        Return "SELECT " & String.Join(", ", ProjectionColumns(p.Projection)) & " FROM " & From(p.Input)
    End Function

    Private Function GroupBy(g As DbGroupByExpression) As String
        _renames(g.Input.GroupVariableName) = g.Input.VariableName
        Dim row = CType(CType(g.ResultType.EdmType, CollectionType).TypeUsage.EdmType, RowType)
        Dim columns As New List(Of String)
        Dim keys As New List(Of String)
        For i As Integer = 0 To g.Keys.Count - 1
            Dim key As String = Expr(g.Keys(i))
            keys.Add(key)
            columns.Add(key & " AS " & Q(row.Properties(i).Name))
        Next
        For i As Integer = 0 To g.Aggregates.Count - 1
            Dim aggregate = TryCast(g.Aggregates(i), DbFunctionAggregate)
            If aggregate Is Nothing Then
                Throw New NotSupportedException("The MySQL provider does not translate group aggregates.")
            End If
            Dim name As String = aggregate.Function.Name.ToUpperInvariant()
            Select Case name
                Case "BIGCOUNT" : name = "COUNT"
                Case "STDEV" : name = "STDDEV_SAMP"
                Case "STDEVP" : name = "STDDEV_POP"
                Case "VAR" : name = "VAR_SAMP"
                Case "VARP" : name = "VAR_POP"
            End Select
            Dim arguments As String = String.Join(", ", aggregate.Arguments.Select(Function(a) Expr(a)))
            columns.Add(name & "(" & If(aggregate.Distinct, "DISTINCT ", "") & arguments & ") AS " & Q(row.Properties(g.Keys.Count + i).Name))
        Next
        Dim sql As String = "SELECT " & String.Join(", ", columns) & " FROM " & From(g.Input.Expression, g.Input.VariableName)
        If keys.Count > 0 Then
            sql &= " GROUP BY " & String.Join(", ", keys)
        End If
        Return sql
    End Function

    Private Function From(binding As DbExpressionBinding) As String
        Return From(binding.Expression, binding.VariableName)
    End Function

    Private Function From(input As DbExpression, variable As String) As String
        If input.ExpressionKind = DbExpressionKind.Scan Then
            Return TableName(CType(input, DbScanExpression).Target) & " AS " & Q(AliasOf(variable))
        End If
        Return "(" & Relational(input) & ") AS " & Q(AliasOf(variable))
    End Function

    Private Function SortKeys(order As IList(Of DbSortClause)) As String
        Return String.Join(", ", order.Select(Function(c) Expr(c.Expression) & If(c.Ascending, " ASC", " DESC")))
    End Function

    ''' <summary>
    ''' The columns a join takes from one input, named by the input's variable.
    ''' </summary>
    Private Function BindingColumns(variable As String, type As TypeUsage) As List(Of String)
        Dim columns As New List(Of String)
        For Each leaf In Leaves(type.EdmType)
            Dim source As String = If(leaf = "", ScalarColumn, leaf)
            columns.Add(Q(AliasOf(variable)) & "." & Q(source) & " AS " & Q(PathJoin(variable, leaf)))
        Next
        Return columns
    End Function

    ''' <summary>
    ''' The select list of a projection, nested rows flattened to path-named columns.
    ''' </summary>
    Private Function ProjectionColumns(projection As DbExpression) As List(Of String)
        Dim columns As New List(Of String)
        If projection.ExpressionKind = DbExpressionKind.NewInstance AndAlso TypeOf projection.ResultType.EdmType Is RowType Then
            Dim row = CType(projection.ResultType.EdmType, RowType)
            Dim arguments = CType(projection, DbNewInstanceExpression).Arguments
            For i As Integer = 0 To arguments.Count - 1
                AddColumns(columns, arguments(i), row.Properties(i).Name)
            Next
        ElseIf TypeOf projection.ResultType.EdmType Is StructuralType Then
            AddColumns(columns, projection, "")
        Else
            columns.Add(Expr(projection) & " AS " & Q(ScalarColumn))
        End If
        Return columns
    End Function

    Private Sub AddColumns(columns As List(Of String), e As DbExpression, name As String)
        Dim structural = TryCast(e.ResultType.EdmType, StructuralType)
        If structural Is Nothing Then
            columns.Add(Expr(e) & " AS " & Q(If(name = "", ScalarColumn, name)))
        ElseIf e.ExpressionKind = DbExpressionKind.NewInstance Then
            Dim members = structural.Members.OfType(Of EdmProperty)().ToList()
            Dim arguments = CType(e, DbNewInstanceExpression).Arguments
            For i As Integer = 0 To arguments.Count - 1
                AddColumns(columns, arguments(i), PathJoin(name, members(i).Name))
            Next
        Else
            Dim reference = Resolve(e)
            For Each leaf In Leaves(structural)
                columns.Add(Q(reference.Key) & "." & Q(PathJoin(reference.Value, leaf)) & " AS " & Q(PathJoin(name, leaf)))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Path names of the primitive columns of a type ("" for a primitive type itself).
    ''' </summary>
    Private Shared Function Leaves(type As EdmType) As List(Of String)
        Dim result As New List(Of String)
        Dim structural = TryCast(type, StructuralType)
        If structural Is Nothing Then
            result.Add("")
            Return result
        End If
        For Each member In structural.Members.OfType(Of EdmProperty)()
            For Each leaf In Leaves(member.TypeUsage.EdmType)
                result.Add(PathJoin(member.Name, leaf))
            Next
        Next
        Return result
    End Function

#End Region

#Region " Scalar expressions "

    Private Function Expr(e As DbExpression) As String
        Select Case e.ExpressionKind
            Case DbExpressionKind.Constant
                Dim value As Object = CType(e, DbConstantExpression).Value
                If _dmlTarget IsNot Nothing Then Return ValueParameter(value)
                Return Literal(value)
            Case DbExpressionKind.Null
                Return "NULL"
            Case DbExpressionKind.ParameterReference
                Return QueryParameter(CType(e, DbParameterReferenceExpression).ParameterName)
            Case DbExpressionKind.Property
                Dim p = CType(e, DbPropertyExpression)
                If p.Instance.ExpressionKind = DbExpressionKind.NewInstance Then
                    Dim members = CType(p.Instance.ResultType.EdmType, StructuralType).Members.OfType(Of EdmProperty)().ToList()
                    Return Expr(CType(p.Instance, DbNewInstanceExpression).Arguments(members.FindIndex(Function(m) m.Name = p.Property.Name)))
                End If
                Dim reference = Resolve(e)
                If reference.Key Is Nothing Then Return Q(reference.Value)
                Return Q(reference.Key) & "." & Q(reference.Value)
            Case DbExpressionKind.VariableReference
                Return Q(AliasOf(CType(e, DbVariableReferenceExpression).VariableName)) & "." & Q(ScalarColumn)
            Case DbExpressionKind.Equals : Return Binary(e, " = ")
            Case DbExpressionKind.NotEquals : Return Binary(e, " <> ")
            Case DbExpressionKind.LessThan : Return Binary(e, " < ")
            Case DbExpressionKind.LessThanOrEquals : Return Binary(e, " <= ")
            Case DbExpressionKind.GreaterThan : Return Binary(e, " > ")
            Case DbExpressionKind.GreaterThanOrEquals : Return Binary(e, " >= ")
            Case DbExpressionKind.And : Return Binary(e, " AND ")
            Case DbExpressionKind.Or : Return Binary(e, " OR ")
            Case DbExpressionKind.Not
                Return "(NOT " & Expr(CType(e, DbNotExpression).Argument) & ")"
            Case DbExpressionKind.IsNull
                Dim argument = CType(e, DbIsNullExpression).Argument
                If TypeOf argument.ResultType.EdmType Is StructuralType Then
                    Dim reference = Resolve(argument)
                    Return "(" & Q(reference.Key) & "." & Q(PathJoin(reference.Value, Leaves(argument.ResultType.EdmType)(0))) & " IS NULL)"
                End If
                Return "(" & Expr(argument) & " IS NULL)"
            Case DbExpressionKind.Like
                Dim l = CType(e, DbLikeExpression)
                Dim sql As String = "(" & Expr(l.Argument) & " LIKE " & Expr(l.Pattern)
                If l.Escape.ExpressionKind <> DbExpressionKind.Null Then sql &= " ESCAPE " & Expr(l.Escape)
                Return sql & ")"
            Case DbExpressionKind.Plus : Return Binary(e, " + ")
            Case DbExpressionKind.Minus : Return Binary(e, " - ")
            Case DbExpressionKind.Multiply : Return Binary(e, " * ")
            Case DbExpressionKind.Modulo : Return Binary(e, " % ")
            Case DbExpressionKind.Divide
                Dim kind = CType(e.ResultType.EdmType, PrimitiveType).PrimitiveTypeKind
                Dim integral = kind = PrimitiveTypeKind.Int16 OrElse kind = PrimitiveTypeKind.Int32 OrElse kind = PrimitiveTypeKind.Int64 OrElse kind = PrimitiveTypeKind.Byte OrElse kind = PrimitiveTypeKind.SByte
                Return Binary(e, If(integral, " DIV ", " / "))
            Case DbExpressionKind.UnaryMinus
                Return "(-" & Expr(CType(e, DbArithmeticExpression).Arguments(0)) & ")"
            Case DbExpressionKind.Cast
                Return "CAST(" & Expr(CType(e, DbCastExpression).Argument) & " AS " & CastType(e.ResultType) & ")"
            Case DbExpressionKind.Case
                Dim c = CType(e, DbCaseExpression)
                Dim sql As New StringBuilder("(CASE")
                For i As Integer = 0 To c.When.Count - 1
                    sql.Append(" WHEN ").Append(Expr(c.When(i))).Append(" THEN ").Append(Expr(c.Then(i)))
                Next
                sql.Append(" ELSE ").Append(Expr(c.Else)).Append(" END)")
                Return sql.ToString()
            Case DbExpressionKind.In
                Dim i = CType(e, DbInExpression)
                Return "(" & Expr(i.Item) & " IN (" & String.Join(", ", i.List.Select(Function(x) Expr(x))) & "))"
            Case DbExpressionKind.IsEmpty
                ' What a row holds does not matter to EXISTS: the projection is left out, so that a
                ' filter that names the outer query's row (x.Children.Any(...)) is the subquery's
                ' own WHERE and not a derived table, where MySQL can't see the outer row.
                Dim argument As DbExpression = CType(e, DbIsEmptyExpression).Argument
                While argument.ExpressionKind = DbExpressionKind.Project
                    argument = CType(argument, DbProjectExpression).Input.Expression
                End While
                Return "(NOT EXISTS (" & Relational(argument) & "))"
            Case DbExpressionKind.Element
                Return "(" & Relational(CType(e, DbElementExpression).Argument) & ")"
            Case DbExpressionKind.Function
                Return FunctionCall(CType(e, DbFunctionExpression))
        End Select
        Throw New NotSupportedException("The MySQL provider does not translate " & e.ExpressionKind.ToString() & " expressions.")
    End Function

    Private Function Binary(e As DbExpression, op As String) As String
        Dim b = TryCast(e, DbBinaryExpression)
        If b IsNot Nothing Then
            Return "(" & Expr(b.Left) & op & Expr(b.Right) & ")"
        End If
        Dim arguments = CType(e, DbArithmeticExpression).Arguments
        Return "(" & Expr(arguments(0)) & op & Expr(arguments(1)) & ")"
    End Function

    ''' <summary>
    ''' The alias and column path of a variable or of a property reached from one; the alias is
    ''' Nothing for the target row of an insert, update or delete.
    ''' </summary>
    Private Function Resolve(e As DbExpression) As KeyValuePair(Of String, String)
        If e.ExpressionKind = DbExpressionKind.VariableReference Then
            Dim name As String = CType(e, DbVariableReferenceExpression).VariableName
            If name = _dmlTarget Then Return New KeyValuePair(Of String, String)(Nothing, "")
            Return New KeyValuePair(Of String, String)(AliasOf(name), "")
        ElseIf e.ExpressionKind = DbExpressionKind.Property Then
            Dim p = CType(e, DbPropertyExpression)
            Dim instance = Resolve(p.Instance)
            Return New KeyValuePair(Of String, String)(instance.Key, PathJoin(instance.Value, p.Property.Name))
        End If
        Throw New NotSupportedException("The MySQL provider does not translate property access on " & e.ExpressionKind.ToString() & " expressions.")
    End Function

    ''' <summary>
    ''' A query parameter. A date or a boolean is also read from the text the connection wrapper
    ''' may send instead of the value (DateTime.ToString in the current culture, "True"/"False").
    ''' </summary>
    Private Function QueryParameter(name As String) As String
        Dim reference As String = "@" & name
        Dim type As TypeUsage = Nothing
        If Not _parameterTypes.TryGetValue(name, type) OrElse Not TypeOf type.EdmType Is PrimitiveType Then
            Return reference
        End If
        Select Case CType(type.EdmType, PrimitiveType).PrimitiveTypeKind
            Case PrimitiveTypeKind.DateTime
                Return "COALESCE(STR_TO_DATE(" & reference & ", " & Literal(CultureDateFormat()) & "), CAST(" & reference & " AS DATETIME))"
            Case PrimitiveTypeKind.Boolean
                Return "(CAST(" & reference & " AS CHAR) IN ('1', 'True'))"
        End Select
        Return reference
    End Function

    ''' <summary>
    ''' The STR_TO_DATE format of DateTime.ToString() ("G") in the current culture.
    ''' </summary>
    Private Shared Function CultureDateFormat() As String
        Dim info As DateTimeFormatInfo = CultureInfo.CurrentCulture.DateTimeFormat
        Dim pattern As String = info.ShortDatePattern & " " & info.LongTimePattern
        Dim tokens As String() = {"yyyy", "%Y", "yy", "%y", "MMMM", "%M", "MMM", "%b", "MM", "%m", "M", "%c", "dddd", "%W", "ddd", "%a", "dd", "%d", "d", "%e", "HH", "%H", "H", "%k", "hh", "%h", "h", "%l", "mm", "%i", "m", "%i", "ss", "%s", "s", "%s", "tt", "%p", "t", "%p"}
        Dim result As New StringBuilder
        Dim i As Integer = 0
        While i < pattern.Length
            Dim matched As Boolean = False
            For t As Integer = 0 To tokens.Length - 1 Step 2
                If String.CompareOrdinal(pattern, i, tokens(t), 0, tokens(t).Length) = 0 Then
                    result.Append(tokens(t + 1))
                    i += tokens(t).Length
                    matched = True
                    Exit For
                End If
            Next
            If matched Then Continue While
            Dim c As Char = pattern(i)
            If c = "/"c Then
                result.Append(info.DateSeparator)
            ElseIf c = ":"c Then
                result.Append(info.TimeSeparator)
            ElseIf c = "'"c OrElse c = """"c Then
                Dim closing As Integer = pattern.IndexOf(c, i + 1)
                If closing < 0 Then closing = pattern.Length
                result.Append(pattern.Substring(i + 1, closing - i - 1).Replace("%", "%%"))
                i = closing
            ElseIf c = "%"c Then
                result.Append("%%")
            ElseIf c = "\"c AndAlso i + 1 < pattern.Length Then
                i += 1
                result.Append(pattern(i))
            Else
                result.Append(c)
            End If
            i += 1
        End While
        Return result.ToString()
    End Function

    Private Shared Function Literal(value As Object) As String
        If value Is Nothing OrElse TypeOf value Is DBNull Then Return "NULL"
        If TypeOf value Is String Then Return "'" & CStr(value).Replace("\", "\\").Replace("'", "''") & "'"
        If TypeOf value Is Boolean Then Return If(CBool(value), "1", "0")
        If TypeOf value Is DateTime Then Return "'" & CDate(value).ToString("yyyy-MM-dd HH:mm:ss.ffffff", CultureInfo.InvariantCulture) & "'"
        If TypeOf value Is TimeSpan Then Return "'" & CType(value, TimeSpan).ToString("c", CultureInfo.InvariantCulture) & "'"
        If TypeOf value Is Guid Then Return "'" & value.ToString() & "'"
        If TypeOf value Is Byte() Then Return "X'" & BitConverter.ToString(CType(value, Byte())).Replace("-", "") & "'"
        If value.GetType().IsEnum Then Return Convert.ToInt64(value, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
        If TypeOf value Is Double Then Return CDbl(value).ToString("R", CultureInfo.InvariantCulture)
        If TypeOf value Is Single Then Return CSng(value).ToString("R", CultureInfo.InvariantCulture)
        Return CType(value, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
    End Function

    Private Shared Function CastType(type As TypeUsage) As String
        Select Case CType(type.EdmType, PrimitiveType).PrimitiveTypeKind
            Case PrimitiveTypeKind.Boolean, PrimitiveTypeKind.SByte, PrimitiveTypeKind.Int16, PrimitiveTypeKind.Int32, PrimitiveTypeKind.Int64
                Return "SIGNED"
            Case PrimitiveTypeKind.Byte
                Return "UNSIGNED"
            Case PrimitiveTypeKind.Decimal
                Dim precision As Facet = Nothing
                Dim scale As Facet = Nothing
                Dim p As Byte = 18
                Dim s As Byte = 2
                If type.Facets.TryGetValue("Precision", False, precision) AndAlso precision.Value IsNot Nothing Then p = CByte(precision.Value)
                If type.Facets.TryGetValue("Scale", False, scale) AndAlso scale.Value IsNot Nothing Then s = CByte(scale.Value)
                Return "DECIMAL(" & p & ", " & s & ")"
            Case PrimitiveTypeKind.Double, PrimitiveTypeKind.Single
                Return "DOUBLE"
            Case PrimitiveTypeKind.DateTime
                Return "DATETIME"
            Case PrimitiveTypeKind.Time
                Return "TIME"
            Case PrimitiveTypeKind.Binary
                Return "BINARY"
            Case Else
                Return "CHAR"
        End Select
    End Function

    Private Function FunctionCall(f As DbFunctionExpression) As String
        Dim a As List(Of String) = f.Arguments.Select(Function(x) Expr(x)).ToList()
        If f.Function.NamespaceName <> "Edm" Then
            ' A store function of the server.
            Return f.Function.Name & "(" & String.Join(", ", a) & ")"
        End If
        Select Case f.Function.Name
            Case "Concat" : Return "CONCAT(" & a(0) & ", " & a(1) & ")"
            Case "Contains" : Return "(LOCATE(" & a(1) & ", " & a(0) & ") > 0)"
            Case "StartsWith" : Return "(LOCATE(" & a(1) & ", " & a(0) & ") = 1)"
            Case "EndsWith" : Return "(RIGHT(" & a(0) & ", CHAR_LENGTH(" & a(1) & ")) = " & a(1) & ")"
            Case "IndexOf" : Return "LOCATE(" & a(0) & ", " & a(1) & ")"
            Case "Length" : Return "CHAR_LENGTH(" & a(0) & ")"
            Case "Left" : Return "LEFT(" & a(0) & ", " & a(1) & ")"
            Case "Right" : Return "RIGHT(" & a(0) & ", " & a(1) & ")"
            Case "Substring" : Return "SUBSTRING(" & a(0) & ", " & a(1) & ", " & a(2) & ")"
            Case "ToLower" : Return "LOWER(" & a(0) & ")"
            Case "ToUpper" : Return "UPPER(" & a(0) & ")"
            Case "Trim" : Return "TRIM(" & a(0) & ")"
            Case "LTrim" : Return "LTRIM(" & a(0) & ")"
            Case "RTrim" : Return "RTRIM(" & a(0) & ")"
            Case "Replace" : Return "REPLACE(" & a(0) & ", " & a(1) & ", " & a(2) & ")"
            Case "Reverse" : Return "REVERSE(" & a(0) & ")"
            Case "Year", "Month", "Day", "Hour", "Minute", "Second", "DayOfYear"
                Return f.Function.Name.ToUpperInvariant() & "(" & a(0) & ")"
            Case "Millisecond" : Return "(MICROSECOND(" & a(0) & ") DIV 1000)"
            Case "CurrentDateTime" : Return "NOW()"
            Case "CurrentUtcDateTime" : Return "UTC_TIMESTAMP()"
            Case "TruncateTime" : Return "CAST(DATE(" & a(0) & ") AS DATETIME)"
            Case "AddYears" : Return "DATE_ADD(" & a(0) & ", INTERVAL " & a(1) & " YEAR)"
            Case "AddMonths" : Return "DATE_ADD(" & a(0) & ", INTERVAL " & a(1) & " MONTH)"
            Case "AddDays" : Return "DATE_ADD(" & a(0) & ", INTERVAL " & a(1) & " DAY)"
            Case "AddHours" : Return "DATE_ADD(" & a(0) & ", INTERVAL " & a(1) & " HOUR)"
            Case "AddMinutes" : Return "DATE_ADD(" & a(0) & ", INTERVAL " & a(1) & " MINUTE)"
            Case "AddSeconds" : Return "DATE_ADD(" & a(0) & ", INTERVAL " & a(1) & " SECOND)"
            Case "DiffYears" : Return "TIMESTAMPDIFF(YEAR, " & a(0) & ", " & a(1) & ")"
            Case "DiffMonths" : Return "TIMESTAMPDIFF(MONTH, " & a(0) & ", " & a(1) & ")"
            Case "DiffDays" : Return "TIMESTAMPDIFF(DAY, " & a(0) & ", " & a(1) & ")"
            Case "DiffHours" : Return "TIMESTAMPDIFF(HOUR, " & a(0) & ", " & a(1) & ")"
            Case "DiffMinutes" : Return "TIMESTAMPDIFF(MINUTE, " & a(0) & ", " & a(1) & ")"
            Case "DiffSeconds" : Return "TIMESTAMPDIFF(SECOND, " & a(0) & ", " & a(1) & ")"
            Case "Abs" : Return "ABS(" & a(0) & ")"
            Case "Ceiling" : Return "CEILING(" & a(0) & ")"
            Case "Floor" : Return "FLOOR(" & a(0) & ")"
            Case "Round" : Return "ROUND(" & String.Join(", ", a) & ")"
            Case "Truncate" : Return "TRUNCATE(" & a(0) & ", " & a(1) & ")"
            Case "Power" : Return "POW(" & a(0) & ", " & a(1) & ")"
            Case "BitwiseAnd" : Return "(" & a(0) & " & " & a(1) & ")"
            Case "BitwiseOr" : Return "(" & a(0) & " | " & a(1) & ")"
            Case "BitwiseXor" : Return "(" & a(0) & " ^ " & a(1) & ")"
            Case "BitwiseNot" : Return "(~" & a(0) & ")"
            Case "NewGuid" : Return "UUID()"
            Case "Count", "BigCount" : Return "COUNT(" & a(0) & ")"
            Case "Sum", "Min", "Max", "Avg" : Return f.Function.Name.ToUpperInvariant() & "(" & a(0) & ")"
        End Select
        Throw New NotSupportedException("The MySQL provider does not translate the function Edm." & f.Function.Name & ".")
    End Function

#End Region

    Private Shared Function TableName(binding As DbExpressionBinding) As String
        Return TableName(CType(binding.Expression, DbScanExpression).Target)
    End Function

    Private Shared Function TableName(entitySet As EntitySetBase) As String
        Dim table As String = TryCast(entitySet, EntitySet)?.Table
        Return Q(If(String.IsNullOrEmpty(table), entitySet.Name, table))
    End Function

    Private Function AliasOf(variable As String) As String
        Dim target As String = Nothing
        While _renames.TryGetValue(variable, target) AndAlso target <> variable
            variable = target
        End While
        Return variable
    End Function

    Private Function NewAlias(prefix As String) As String
        _aliasCount += 1
        Return prefix & _aliasCount.ToString(CultureInfo.InvariantCulture)
    End Function

    Private Shared Function PathJoin(left As String, right As String) As String
        If String.IsNullOrEmpty(left) Then Return right
        If String.IsNullOrEmpty(right) Then Return left
        Return left & "_" & right
    End Function

    Private Shared Function Q(name As String) As String
        Return "`" & name.Replace("`", "``") & "`"
    End Function
End Class
