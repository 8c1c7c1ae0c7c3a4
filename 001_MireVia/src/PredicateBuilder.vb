''' <summary>
''' Combines two single-parameter boolean lambda expressions into one, joining their bodies with
''' short-circuit OrElse or AndAlso and taking the parameter list from the first. Each input carries
''' its own parameter object, so the combined lambda is then rewritten by the nested visitor. That
''' visitor maps every parameter node it meets onto the first one it saw, so both halves refer to
''' one parameter.
''' </summary>
Public Module PredicateBuilder

    Public Function [Or](Of T)(ByVal expr1 As Expressions.Expression(Of Func(Of T, Boolean)), ByVal expr2 As Expressions.Expression(Of Func(Of T, Boolean))) As Expressions.Expression(Of Func(Of T, Boolean))

        ' Names must match as well as types because the visitor merges parameters by name and
        ' type, not by object identity.
        If expr1.Parameters.Count <> 1 OrElse expr2.Parameters.Count <> 1 OrElse expr1.Parameters(0).Type <> expr2.Parameters(0).Type OrElse expr1.Parameters(0).Name <> expr2.Parameters(0).Name Then
            Throw New ArgumentException("Expr1 and expr2 must have one parameter each and the parameters must be the same name and data type.")
        Else

            Dim e = Expressions.Expression.Lambda(Of Func(Of T, Boolean))(Expressions.Expression.OrElse(expr1.Body, expr2.Body), expr1.Parameters)
            Dim expressionVisitor As New PredicateBuilderExpressionVisitor
            ' Without this pass, expr2's body would still reference its own parameter object,
            ' which is not in the new lambda's parameter list.
            Return expressionVisitor.VisitAndConvert(e, "Or")
        End If
    End Function

    Public Function [And](Of T)(ByVal expr1 As Expressions.Expression(Of Func(Of T, Boolean)), ByVal expr2 As Expressions.Expression(Of Func(Of T, Boolean))) As Expressions.Expression(Of Func(Of T, Boolean))

        If expr1.Parameters.Count <> 1 OrElse expr2.Parameters.Count <> 1 OrElse expr1.Parameters(0).Type <> expr2.Parameters(0).Type OrElse expr1.Parameters(0).Name <> expr2.Parameters(0).Name Then
            Throw New ArgumentException("Expr1 and expr2 must have one parameter each and the parameters must be the same name and data type.")
        Else
            Dim e = Expressions.Expression.Lambda(Of Func(Of T, Boolean))(Expressions.Expression.AndAlso(expr1.Body, expr2.Body), expr1.Parameters)
            Dim expressionVisitor As New PredicateBuilderExpressionVisitor
            Return expressionVisitor.VisitAndConvert(e, "And")
        End If

    End Function

    Public Class PredicateBuilderExpressionVisitor
        Inherits Expressions.ExpressionVisitor
        ''' <summary>
        ''' Holds the first parameter node visited; a fresh visitor is created for each call, so
        ''' this starts empty every time.
        ''' </summary>
        Private parameter As Expressions.ParameterExpression

        Protected Overrides Function VisitParameter(node As Expressions.ParameterExpression) As Expressions.Expression
            If parameter Is Nothing Then
                parameter = node
            ElseIf parameter.Name = node.Name AndAlso parameter.Type = node.Type Then
                node = parameter
            Else
                Throw New Exception("All parameters in a expression must be the same type and have the same name.")
            End If
            Return MyBase.VisitParameter(node)
        End Function
    End Class

End Module
