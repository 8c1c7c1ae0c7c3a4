Imports System.Text.RegularExpressions

Namespace ComputerScreen.Controls
    Partial Public Class EditValueModalViewModel

        ''' <summary>
        ''' Prefills the value and sets the prompt shown beside the text box. validationPattern is
        ''' a regular expression the whole value must match for OK to accept it (Nothing accepts
        ''' anything); inputConstraint is a regular expression each typed character must match.
        ''' </summary>
        Public Sub New(OldValue As String, prompt As String, isMultiline As Boolean, validationPattern As String, inputConstraint As String)
            Me.New(OldValue)
            Me.Prompt = prompt
            Me.IsMultiline = isMultiline
            Me.ValidationPattern = validationPattern
            Me.InputConstraint = inputConstraint
        End Sub

        Property Prompt As String
        Property IsMultiline As Boolean
        Property ValidationPattern As String
        Property InputConstraint As String

        ''' <summary>
        ''' True when the value matches ValidationPattern, or no pattern was given.
        ''' </summary>
        Public ReadOnly Property IsValid As Boolean
            Get
                If String.IsNullOrEmpty(ValidationPattern) Then Return True
                Return Regex.IsMatch(If(ReturnString, String.Empty), ValidationPattern)
            End Get
        End Property

        ''' <summary>
        ''' True when a typed character may go into the value under InputConstraint.
        ''' </summary>
        Public Function IsAllowedInput(text As String) As Boolean
            If String.IsNullOrEmpty(InputConstraint) OrElse String.IsNullOrEmpty(text) Then Return True
            Return text.All(Function(ch) Regex.IsMatch(ch.ToString(), InputConstraint))
        End Function

    End Class
End Namespace
