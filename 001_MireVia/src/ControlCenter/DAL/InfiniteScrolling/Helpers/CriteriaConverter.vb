' Turns a tree of EvvaLinCriteria into the EvvaLin.Repositories expression tree used as a
' repository query condition, and reads a grid sort criteria into an OptionOrderBy.
' ConvertEvvaLinCriteriaToExpression walks the tree recursively through each node's Values.
' Identifier and Constant nodes become leaves, and comparison nodes become binary expressions over
' their first two children. CriteriaAnd and CriteriaOr nodes go to ConvertSequence, which folds
' their children with the operation from ConvertEvvaLinOperatorToExpressionOperator. Marking a
' node with the InvertedEvvaLinCriteria subclass negates Contains and IsLike, and the class keeps
' no state, exposing only shared functions.
Namespace ControlCenter.DAL.InfiniteScrolling.Helpers
    Public NotInheritable Class CriteriaConverter

        Private Sub New()
        End Sub

        'class used for inverted expressions
        Public Class InvertedEvvaLinCriteria
            Inherits EvvaLinCriteria
        End Class

        ''' <summary>
        ''' Converts every child of an And/Or node first, then folds the list from its end into
        ''' right-nested binary expressions, all using the operation mapped from
        ''' ltc.CriteriaOperator. At least two children are required, because the final step reads
        ''' terms(0) and terms(1).
        ''' </summary>
        Private Shared Function ConvertSequence(ByVal ltc As EvvaLinCriteria, ByVal ot As EvvaLin.Repositories.Expression.OperationType) As EvvaLin.Repositories.Expression
            Dim terms As New List(Of EvvaLin.Repositories.Expression)
            For Each term As EvvaLinCriteria In ltc.Values
                terms.Add(ConvertEvvaLinCriteriaToExpression(term))
            Next
            ' Example with children A, B, C, D under CriteriaAnd: C and D become (C And D),
            ' leaving three terms; B and that become (B And (C And D)), leaving two; the return
            ' then builds A And (B And (C And D)).
            Do While terms.Count > 2
                Dim expLeft = terms(terms.Count - 2)
                Dim expRight = terms(terms.Count - 1)
                terms.RemoveAt(terms.Count - 1)
                terms.RemoveAt(terms.Count - 1)
                terms.Add(New EvvaLin.Repositories.BinaryExpression(expLeft, expRight, ConvertEvvaLinOperatorToExpressionOperator(ltc.CriteriaOperator)))
            Loop
            Return New EvvaLin.Repositories.BinaryExpression(terms(0), terms(1), ConvertEvvaLinOperatorToExpressionOperator(ltc.CriteriaOperator))
        End Function

        ''' <summary>
        ''' Each node's Values hold either child criteria or, for leaves, the raw field name or
        ''' constant, and the node's CriteriaOperator picks which expression type is built.
        ''' </summary>
        Public Shared Function ConvertEvvaLinCriteriaToExpression(ByVal ltc As EvvaLinCriteria) As EvvaLin.Repositories.Expression
            ' Nothing or empty criteria yield Nothing, which GetPageRowsByKeys assigns directly to
            ' its filter Condition.
            If EvvaLinCriteria.IsNullOrEmpty(ltc) Then
                Return Nothing
            End If

            ' Comparison cases read only Values(0) and Values(1) as left and right operands. For
            ' example, Equals with Values {Identifier "Name", Constant "abc"} becomes
            ' BinaryExpression(FieldExpression("Name"), ConstantExpression("abc"), Equal).
            Select Case ltc.CriteriaOperator
                Case EvvaLinCriteria.CriteriaOperators.CriteriaAnd
                    Return ConvertSequence(ltc, EvvaLin.Repositories.Expression.OperationType.And)
                ' Leaf values are turned into text with ToString, so a numeric constant 5 becomes
                ' ConstantExpression("5").
                Case EvvaLinCriteria.CriteriaOperators.Constant
                    Return New EvvaLin.Repositories.ConstantExpression(ltc.Values(0).ToString())
                Case EvvaLinCriteria.CriteriaOperators.Contains
                    ' An InvertedEvvaLinCriteria instance turns Contains into NotMatches; a plain
                    ' EvvaLinCriteria gives Matches.
                    Return New EvvaLin.Repositories.BinaryExpression(ConvertEvvaLinCriteriaToExpression(ltc.Values(0)), ConvertEvvaLinCriteriaToExpression(ltc.Values(1)), If(TypeOf (ltc) Is CriteriaConverter.InvertedEvvaLinCriteria, EvvaLin.Repositories.Expression.OperationType.NotMatches, EvvaLin.Repositories.Expression.OperationType.Matches))
                Case EvvaLinCriteria.CriteriaOperators.Equals
                    Return New EvvaLin.Repositories.BinaryExpression(ConvertEvvaLinCriteriaToExpression(ltc.Values(0)), ConvertEvvaLinCriteriaToExpression(ltc.Values(1)), EvvaLin.Repositories.Expression.OperationType.Equal)
                Case EvvaLinCriteria.CriteriaOperators.NotEquals
                    Return New EvvaLin.Repositories.BinaryExpression(ConvertEvvaLinCriteriaToExpression(ltc.Values(0)), ConvertEvvaLinCriteriaToExpression(ltc.Values(1)), EvvaLin.Repositories.Expression.OperationType.NotEqual)
                Case EvvaLinCriteria.CriteriaOperators.GreaterThan
                    Return New EvvaLin.Repositories.BinaryExpression(ConvertEvvaLinCriteriaToExpression(ltc.Values(0)), ConvertEvvaLinCriteriaToExpression(ltc.Values(1)), EvvaLin.Repositories.Expression.OperationType.GreaterThan)
                Case EvvaLinCriteria.CriteriaOperators.GreaterThanEqual
                    Return New EvvaLin.Repositories.BinaryExpression(ConvertEvvaLinCriteriaToExpression(ltc.Values(0)), ConvertEvvaLinCriteriaToExpression(ltc.Values(1)), EvvaLin.Repositories.Expression.OperationType.GreaterThanEqual)
                Case EvvaLinCriteria.CriteriaOperators.Identifier
                    Return New EvvaLin.Repositories.FieldExpression(ltc.Values(0).ToString())
                Case EvvaLinCriteria.CriteriaOperators.LessThan
                    Return New EvvaLin.Repositories.BinaryExpression(ConvertEvvaLinCriteriaToExpression(ltc.Values(0)), ConvertEvvaLinCriteriaToExpression(ltc.Values(1)), EvvaLin.Repositories.Expression.OperationType.LessThan)
                Case EvvaLinCriteria.CriteriaOperators.LessThanEqual
                    Return New EvvaLin.Repositories.BinaryExpression(ConvertEvvaLinCriteriaToExpression(ltc.Values(0)), ConvertEvvaLinCriteriaToExpression(ltc.Values(1)), EvvaLin.Repositories.Expression.OperationType.LessThanEqual)
                Case EvvaLinCriteria.CriteriaOperators.CriteriaOr
                    Return ConvertSequence(ltc, EvvaLin.Repositories.Expression.OperationType.Or)
                ' As with Contains above, an inverted node yields NotLike instead of Like.
                Case EvvaLinCriteria.CriteriaOperators.IsLike
                    Return New EvvaLin.Repositories.BinaryExpression(ConvertEvvaLinCriteriaToExpression(ltc.Values(0)), ConvertEvvaLinCriteriaToExpression(ltc.Values(1)), If(TypeOf (ltc) Is CriteriaConverter.InvertedEvvaLinCriteria, EvvaLin.Repositories.Expression.OperationType.NotLike, EvvaLin.Repositories.Expression.OperationType.Like))
                ' These operators, and any operator not listed (Case Else), end the conversion
                ' with NotSupportedException, so one such node anywhere in the tree stops the
                ' whole filter from converting.
                Case EvvaLinCriteria.CriteriaOperators.BeginsWith, EvvaLinCriteria.CriteriaOperators.DoesNotContain, EvvaLinCriteria.CriteriaOperators.EndsWidth, EvvaLinCriteria.CriteriaOperators.IsAnyOf, EvvaLinCriteria.CriteriaOperators.IsBetween, EvvaLinCriteria.CriteriaOperators.IsBlank, EvvaLinCriteria.CriteriaOperators.IsNoneOf, EvvaLinCriteria.CriteriaOperators.IsNotBetween, EvvaLinCriteria.CriteriaOperators.IsNotBlank, EvvaLinCriteria.CriteriaOperators.IsNotLike, EvvaLinCriteria.CriteriaOperators.NotAnd, EvvaLinCriteria.CriteriaOperators.NotOr
                    Throw New System.NotSupportedException("Code This")
                Case Else
                    Throw New NotSupportedException(String.Format("Unsupported Code: {0}", ltc.CriteriaOperator))
            End Select
        End Function

        ''' <summary>
        ''' Reads a two-level shape: sortOrder.Values(0) is a node whose operator sets the direction
        ''' and whose Values(0) holds the field name in its own Values(0). Only this first sort
        ''' entry is read. Example: an IsNotBlank node over a node holding "Name" gives
        ''' OptionOrderBy("Name", Descending), and any other operator gives Ascending.
        ''' </summary>
        Public Shared Function ConvertSortOrder(ByVal sortOrder As EvvaLinCriteria) As EvvaLin.Repositories.OptionOrderBy
            If sortOrder Is Nothing OrElse sortOrder.CriteriaOperator = EvvaLinCriteria.CriteriaOperators.Empty Then
                Return Nothing
            End If
            Dim field = ""
            Dim direction As EvvaLin.Repositories.OptionOrderBy.OrderType = EvvaLin.Repositories.OptionOrderBy.OrderType.Ascending
            Dim ltc As EvvaLinCriteria = sortOrder.Values(0)
            Dim fieldExpression As EvvaLinCriteria = ltc.Values(0)
            If ltc.CriteriaOperator = EvvaLinCriteria.CriteriaOperators.IsNotBlank Then 'grid set descending
                direction = EvvaLin.Repositories.OptionOrderBy.OrderType.Descending
            End If
            ' DirectCast requires the stored name to be a String; any other type throws
            ' InvalidCastException.
            field = DirectCast(fieldExpression.Values(0), String)

            Return New EvvaLin.Repositories.OptionOrderBy(field, direction)
        End Function

        ''' <summary>
        ''' Gives the joining operation for ConvertSequence, which calls it only with CriteriaAnd or
        ''' CriteriaOr. Its other entries are a separate table from the main converter (IsLike maps
        ''' to Matches here but to Like there), so the two must be edited separately.
        ''' </summary>
        Private Shared Function ConvertEvvaLinOperatorToExpressionOperator(ByVal criteriaOperators As EvvaLinCriteria.CriteriaOperators) As EvvaLin.Repositories.Expression.OperationType
            Select Case criteriaOperators
                Case EvvaLinCriteria.CriteriaOperators.BeginsWith, EvvaLinCriteria.CriteriaOperators.DoesNotContain, EvvaLinCriteria.CriteriaOperators.EndsWidth, EvvaLinCriteria.CriteriaOperators.IsAnyOf, EvvaLinCriteria.CriteriaOperators.IsBetween, EvvaLinCriteria.CriteriaOperators.IsBlank, EvvaLinCriteria.CriteriaOperators.IsNoneOf, EvvaLinCriteria.CriteriaOperators.IsNotBetween, EvvaLinCriteria.CriteriaOperators.IsNotBlank, EvvaLinCriteria.CriteriaOperators.IsNotLike, EvvaLinCriteria.CriteriaOperators.NotAnd, EvvaLinCriteria.CriteriaOperators.NotEquals, EvvaLinCriteria.CriteriaOperators.NotOr
                    Throw New System.NotSupportedException("Code This")
                Case EvvaLinCriteria.CriteriaOperators.CriteriaAnd
                    Return EvvaLin.Repositories.Expression.OperationType.And
                Case EvvaLinCriteria.CriteriaOperators.Contains
                    Return EvvaLin.Repositories.Expression.OperationType.Matches
                Case EvvaLinCriteria.CriteriaOperators.Equals
                    Return EvvaLin.Repositories.Expression.OperationType.Equal
                Case EvvaLinCriteria.CriteriaOperators.GreaterThan
                    Return EvvaLin.Repositories.Expression.OperationType.GreaterThan
                Case EvvaLinCriteria.CriteriaOperators.GreaterThanEqual
                    Return EvvaLin.Repositories.Expression.OperationType.GreaterThanEqual
                Case EvvaLinCriteria.CriteriaOperators.IsLike
                    Return EvvaLin.Repositories.Expression.OperationType.Matches
                Case EvvaLinCriteria.CriteriaOperators.LessThan
                    Return EvvaLin.Repositories.Expression.OperationType.LessThan
                Case EvvaLinCriteria.CriteriaOperators.LessThanEqual
                    Return EvvaLin.Repositories.Expression.OperationType.LessThanEqual
                Case EvvaLinCriteria.CriteriaOperators.CriteriaOr
                    Return EvvaLin.Repositories.Expression.OperationType.Or
                Case Else
                    Throw New NotSupportedException(String.Format("Unsupport Code: {0}", criteriaOperators))
            End Select
        End Function

    End Class
End Namespace
