' Stand-in for DevExpress.XtraEditors.DXErrorProvider (DevExpress WinForms validation): rules set
' per editor on a DXValidationProvider; Validate checks each editor's value against its rule and
' marks a failing editor with a WinForms ErrorProvider showing the rule's ErrorText.
' Written from the callers in MireVia; only what they use.

Imports DevExpress.Data.Filtering.Helpers

Namespace DevExpress.XtraEditors.DXErrorProvider

    Public Enum ErrorType
        [Default]
        Critical
        Warning
        Information
        None
    End Enum

    Public Enum ConditionOperator
        None
        Equals
        NotEquals
        Greater
        GreaterOrEqual
        Less
        LessOrEqual
        IsBlank
        IsNotBlank
    End Enum

    ''' <summary>A check of an editor's value.</summary>
    Public MustInherit Class ValidationRule
        Public Property ErrorText As String = ""
        Public Property ErrorType As ErrorType = ErrorType.Default

        Public MustOverride Function Validate(control As Control, value As Object) As Boolean
    End Class

    ''' <summary>Compares the value with Value1 by ConditionOperator.</summary>
    Public Class ConditionValidationRule
        Inherits ValidationRule

        Public Property ConditionOperator As ConditionOperator
        Public Property Value1 As Object

        Public Overrides Function Validate(control As Control, value As Object) As Boolean
            Dim blank = ExpressionEvaluator.IsNullValue(value) OrElse (TypeOf value Is String AndAlso DirectCast(value, String).Trim() = "")
            Select Case ConditionOperator
                Case ConditionOperator.None : Return True
                Case ConditionOperator.IsBlank : Return blank
                Case ConditionOperator.IsNotBlank : Return Not blank
                Case ConditionOperator.Equals : Return Same(value, Value1)
                Case ConditionOperator.NotEquals : Return Not Same(value, Value1)
            End Select
            If blank Then Return False
            Dim c As Integer
            Try
                c = ExpressionEvaluator.CompareValues(value, Value1)
            Catch ex As Exception
                Return False
            End Try
            Select Case ConditionOperator
                Case ConditionOperator.Greater : Return c > 0
                Case ConditionOperator.GreaterOrEqual : Return c >= 0
                Case ConditionOperator.Less : Return c < 0
                Case ConditionOperator.LessOrEqual : Return c <= 0
            End Select
            Return True
        End Function

        Private Shared Function Same(a As Object, b As Object) As Boolean
            If ExpressionEvaluator.IsNullValue(a) OrElse ExpressionEvaluator.IsNullValue(b) Then Return ExpressionEvaluator.IsNullValue(a) AndAlso ExpressionEvaluator.IsNullValue(b)
            Return ExpressionEvaluator.CompareValues(a, b) = 0
        End Function
    End Class

    Public Class DXValidationProvider
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly _rules As New Dictionary(Of Control, ValidationRule)
        Private ReadOnly _errors As New ErrorProvider() With {.BlinkStyle = ErrorBlinkStyle.NeverBlink}

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub SetValidationRule(control As Control, rule As ValidationRule)
            If control Is Nothing Then Return
            If rule Is Nothing Then
                _rules.Remove(control)
            Else
                _rules(control) = rule
            End If
        End Sub

        Public Function GetValidationRule(control As Control) As ValidationRule
            Dim rule As ValidationRule = Nothing
            _rules.TryGetValue(control, rule)
            Return rule
        End Function

        ''' <summary>Checks every editor that has a rule; True when all pass.</summary>
        Public Function Validate() As Boolean
            Dim ok = True
            For Each c In _rules.Keys.ToList()
                If Not Validate(c) Then ok = False
            Next
            Return ok
        End Function

        Private Function Validate(control As Control) As Boolean
            Dim rule = GetValidationRule(control)
            If rule Is Nothing Then Return True
            Dim value As Object = If(TypeOf control Is BaseEdit, DirectCast(control, BaseEdit).EditValue, CObj(control.Text))
            Dim ok = rule.Validate(control, value)
            _errors.SetError(control, If(ok OrElse rule.ErrorType = ErrorType.None, "", rule.ErrorText))
            Return ok
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _errors.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
