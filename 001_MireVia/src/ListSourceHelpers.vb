' Translates DevExpress filter criteria into EvvaLinCriteria by walking the operator tree
' recursively, so each child node becomes its own EvvaLinCriteria before its parent is built.
' Groups, Contains functions, binary comparisons, Not applied to Contains, properties, constant
' values and Between ranges each map to a matching EvvaLinCriteria factory call. Node kinds are
' matched partly by exact type and partly by TypeOf, and a node that reaches no case ends in an
' exception. Property names pass through an alias map. A second map can make a comparison also
' test another property, with the two tests joined by Or.
Imports DevExpress.Data.Filtering

Public Class ListSourceHelpers


    ''' <summary>
    ''' Recursively maps a DevExpress filter tree onto EvvaLinCriteria. aliasDictionary renames
    ''' grid properties to query identifiers; secretDictionary names a second property that a
    ''' comparison on the key property is also applied to. Both dictionaries must be non-Nothing
    ''' once a property or binary node is reached. Nodes with no matching case throw.
    ''' </summary>
    Public Shared Function ConvertDevExpressCriteriaToEvvaLinCriteria(fc As CriteriaOperator, aliasDictionary As Dictionary(Of String, String), secretDictionary As Dictionary(Of String, String)) As EvvaLinCriteria

        Dim result As EvvaLinCriteria, tempResult As EvvaLinCriteria
        Dim leftOperand As EvvaLinCriteria, rightOperand As EvvaLinCriteria

        ' Only the group branch and the Not branch use this fresh object; the Not branch
        ' overwrites it with the converted operand.
        tempResult = New EvvaLinCriteria

        ' The group, function, binary and value checks compare exact runtime types, so a subclass
        ' of those operators does not match them; the unary, property and Between checks use
        ' TypeOf and do accept subclasses.
        Dim fcType = fc.[GetType]()

        If fcType Is GetType(GroupOperator) Then

            Dim asGroupOperator = DirectCast(fc, GroupOperator)
            Select Case asGroupOperator.OperatorType
                Case GroupOperatorType.[And]
                    tempResult.CriteriaOperator = EvvaLinCriteria.CriteriaOperators.CriteriaAnd
                Case GroupOperatorType.Or
                    tempResult.CriteriaOperator = EvvaLinCriteria.CriteriaOperators.CriteriaOr
            End Select
            ' Each operand becomes one entry in Values, in the group's own order; an empty group
            ' yields an And or Or node with no values.
            For Each operand In asGroupOperator.Operands
                tempResult.Values.Add(ConvertDevExpressCriteriaToEvvaLinCriteria(operand, aliasDictionary, secretDictionary))
            Next
            result = tempResult
            Return result

        ElseIf fcType Is GetType(FunctionOperator) Then

            Dim asFunctionOperator = DirectCast(fc, FunctionOperator)
            ' Only Contains is converted here; any other function type drops out of the If chain
            ' into the later checks, matches none of them, and throws.
            Select Case asFunctionOperator.OperatorType
                Case FunctionOperatorType.Contains
                    leftOperand = ConvertDevExpressCriteriaToEvvaLinCriteria(asFunctionOperator.Operands(0), aliasDictionary, secretDictionary)
                    rightOperand = ConvertDevExpressCriteriaToEvvaLinCriteria(asFunctionOperator.Operands(1), aliasDictionary, secretDictionary)
                    result = EvvaLinCriteria.CreateCriteriaContains(leftOperand, rightOperand)
                    Return result

            End Select

        ElseIf fcType Is GetType(BinaryOperator) Then

            Dim asBinaryOperator = DirectCast(fc, BinaryOperator)
            Dim stringSearchProperty As EvvaLinCriteria = Nothing
            Dim tempCriteria As EvvaLinCriteria = Nothing

            ' Both sides are converted first, so a property on the right is alias-mapped and a
            ' value on the right is formatted as a constant before any comparison is built.
            leftOperand = ConvertDevExpressCriteriaToEvvaLinCriteria(asBinaryOperator.LeftOperand, aliasDictionary, secretDictionary)
            rightOperand = ConvertDevExpressCriteriaToEvvaLinCriteria(asBinaryOperator.RightOperand, aliasDictionary, secretDictionary)

            ' The secret lookup uses the grid's original property name, before aliasing, and only
            ' when the left side is a plain property.
            If TypeOf asBinaryOperator.LeftOperand Is DevExpress.Data.Filtering.OperandProperty AndAlso secretDictionary.ContainsKey(DirectCast(asBinaryOperator.LeftOperand, DevExpress.Data.Filtering.OperandProperty).PropertyName) Then
                ' The partner property is built as a new OperandProperty and sent through this
                ' same function, so it is alias-mapped too. Example: with secret map Name→NameKey
                ' and no aliases, [Name] = 'a' ends up as Or(Equals(NameKey,'a'),
                ' Equals(Name,'a')).
                stringSearchProperty = ConvertDevExpressCriteriaToEvvaLinCriteria(New OperandProperty(secretDictionary(DirectCast(asBinaryOperator.LeftOperand, DevExpress.Data.Filtering.OperandProperty).PropertyName)), aliasDictionary, secretDictionary)
            End If


            ' Operator types not listed throw.
            Select Case asBinaryOperator.OperatorType
                Case BinaryOperatorType.Equal
                    tempCriteria = EvvaLinCriteria.CreateCriteriaEquals(leftOperand, rightOperand)
                    ' Every comparison case repeats the operator against the partner property with
                    ' the same right operand, so both tests always use the same operator.
                    If stringSearchProperty IsNot Nothing Then stringSearchProperty = EvvaLinCriteria.CreateCriteriaEquals(stringSearchProperty, rightOperand)
                Case BinaryOperatorType.Less
                    tempCriteria = EvvaLinCriteria.CreateCriteriaLessThan(leftOperand, rightOperand)
                    If stringSearchProperty IsNot Nothing Then stringSearchProperty = EvvaLinCriteria.CreateCriteriaLessThan(stringSearchProperty, rightOperand)
                Case BinaryOperatorType.LessOrEqual
                    tempCriteria = EvvaLinCriteria.CreateCriteriaLessThanEqual(leftOperand, rightOperand)
                    If stringSearchProperty IsNot Nothing Then stringSearchProperty = EvvaLinCriteria.CreateCriteriaLessThanEqual(stringSearchProperty, rightOperand)
                Case BinaryOperatorType.Greater
                    tempCriteria = EvvaLinCriteria.CreateCriteriaGreaterThan(leftOperand, rightOperand)
                    If stringSearchProperty IsNot Nothing Then stringSearchProperty = EvvaLinCriteria.CreateCriteriaGreaterThan(stringSearchProperty, rightOperand)
                Case BinaryOperatorType.GreaterOrEqual
                    tempCriteria = EvvaLinCriteria.CreateCriteriaGreaterThanEqual(leftOperand, rightOperand)
                    If stringSearchProperty IsNot Nothing Then stringSearchProperty = EvvaLinCriteria.CreateCriteriaGreaterThanEqual(stringSearchProperty, rightOperand)
                Case BinaryOperatorType.NotEqual
                    tempCriteria = EvvaLinCriteria.CreateCriteriaNotEquals(leftOperand, rightOperand)
                    If stringSearchProperty IsNot Nothing Then stringSearchProperty = EvvaLinCriteria.CreateCriteriaNotEquals(stringSearchProperty, rightOperand)
                Case BinaryOperatorType.Like
                    tempCriteria = EvvaLinCriteria.CreateCriteriaIsLike(leftOperand, rightOperand)
                    If stringSearchProperty IsNot Nothing Then stringSearchProperty = EvvaLinCriteria.CreateCriteriaIsLike(stringSearchProperty, rightOperand)
                Case Else
                    Throw New Exception("Unable to convert filter condition")
            End Select
            ' The partner test becomes the first operand of the Or and the original comparison the
            ' second.
            If stringSearchProperty IsNot Nothing Then
                tempCriteria = EvvaLinCriteria.CreateCriteriaCriteriaOr(stringSearchProperty, tempCriteria)
            End If

            result = tempCriteria
            Return result
        ElseIf TypeOf fc Is UnaryOperator Then
            Dim asUnaryOperator = DirectCast(fc, UnaryOperator)
            Select Case asUnaryOperator.OperatorType
                Case UnaryOperatorType.[Not]
                    tempResult = ConvertDevExpressCriteriaToEvvaLinCriteria(asUnaryOperator.Operand, aliasDictionary, secretDictionary)
                    Select Case tempResult.CriteriaOperator
                        Case EvvaLinCriteria.CriteriaOperators.Contains
                            ' Values(0) and Values(1) are taken as the two operands the Contains
                            ' node was built from, so Not Contains(A, B) turns into
                            ' DoesNotContain(A, B).
                            result = EvvaLinCriteria.CreateCriteriaDoesNotContain(tempResult.Values(0), tempResult.Values(1))
                            Return result
                    End Select
            End Select


        End If

        If TypeOf fc Is OperandProperty Then
            Dim asOperandProperty = DirectCast(fc, OperandProperty)
            Dim propertyName = asOperandProperty.PropertyName
            ' Names missing from the alias map are used unchanged as the identifier.
            If aliasDictionary.ContainsKey(propertyName) Then
                propertyName = aliasDictionary(propertyName)
            End If
            result = EvvaLinCriteria.CreateCriteriaIdentifier(propertyName)
        ElseIf fcType Is GetType(OperandValue) Then
            Dim asOperandValue = DirectCast(fc, OperandValue)
            'test if this is a date operand value and if so convert it
            If asOperandValue.Value.GetType() Is GetType(DateTime) Then

                ' DateTime values use a fixed 24-hour pattern with a four-digit year, whatever the
                ' current culture's date format.
                result = EvvaLinCriteria.CreateCriteriaConstant(DirectCast(asOperandValue.Value, DateTime).ToString("yyyy-MM-dd HH:mm:ss"))
            Else
                ' Numbers and other values use invariant-culture formatting, so decimal separators
                ' do not follow the user's regional settings.
                result = EvvaLinCriteria.CreateCriteriaConstant(Convert.ToString(asOperandValue.Value, System.Globalization.CultureInfo.InvariantCulture))
            End If

        ElseIf TypeOf fc Is BetweenOperator Then
                ' The tested expression and both bounds are converted independently and passed in
                ' the order test, begin, end.
                Dim asBetweenOperator = DirectCast(fc, BetweenOperator)
                Dim testCriteria As EvvaLinCriteria
                testCriteria = ConvertDevExpressCriteriaToEvvaLinCriteria(asBetweenOperator.TestExpression, aliasDictionary, secretDictionary)
                leftOperand = ConvertDevExpressCriteriaToEvvaLinCriteria(asBetweenOperator.BeginExpression, aliasDictionary, secretDictionary)
                rightOperand = ConvertDevExpressCriteriaToEvvaLinCriteria(asBetweenOperator.EndExpression, aliasDictionary, secretDictionary)
                result = EvvaLinCriteria.CreateCriteriaIsBetween(testCriteria, leftOperand, rightOperand)

            Else
                ' Reached by any node that matched none of the earlier branches or fell out of
                ' them without returning.
                Throw New Exception("Unable to convert filter condition")
            End If


        Return result
    End Function

End Class
