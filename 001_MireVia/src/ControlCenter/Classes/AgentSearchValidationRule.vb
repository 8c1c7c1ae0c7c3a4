' Checks agent ID text in a WPF binding: blank input or a positive whole number passes, anything
' else fails with an "Invalid Agent ID" message.
Imports System.Globalization
Imports System.Windows.Controls

Namespace ControlCenter.Classes
Public Class AgentSearchValidationRule
    Inherits ValidationRule

    Private ReadOnly _results As Dictionary(Of Boolean, ValidationResult) = New Dictionary(Of Boolean, ValidationResult)() From { _
            {False, New ValidationResult(False, "Invalid Agent ID")}, _
            {True, New ValidationResult(True, Nothing)}}

    Public Overrides Function Validate(value As Object, cultureInfo As CultureInfo) As ValidationResult
        Dim id = DirectCast(If(value, [String].Empty), [String])
        Dim actualID As Integer = 0
        ' Returns a shared result keyed by the outcome: Nothing or "" and "12" pass, while "0",
        ' "-4" and "abc" fail.
        Return _results(id.Length = 0 OrElse (Integer.TryParse(id, actualID) AndAlso actualID > 0))
    End Function
End Class
End Namespace
