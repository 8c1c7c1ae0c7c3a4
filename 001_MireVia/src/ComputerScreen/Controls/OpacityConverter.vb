' Turns a Boolean or nullable Boolean into an opacity, full or dimmed, and Inverted swaps which
' input gets dimmed.
Option Strict On
Imports System.Windows.Data
Namespace ComputerScreen.Controls
    Public Class OpacityConverter
        Implements IValueConverter

        ''' <summary>
        ''' True maps to 1.0 and False to 0.35.
        ''' </summary>
        Private Shared ReadOnly Lookup As New Dictionary(Of Boolean, Double) From {{True, 1.0}, {False, 0.35}}

        Public Property Inverted() As Boolean

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            Dim state As Boolean
            If TypeOf value Is Boolean? Then
                Dim nbool = CType(value, Boolean?)
                ' Inverted flips the result. Not inverted, True gives 1.0. Inverted, False gives
                ' 1.0.
                state = (nbool.HasValue AndAlso
                    nbool.Value).Equals(Not Me.Inverted)
            ElseIf value Is Nothing Then
                ' A null input, including a Boolean? without a value (which boxes to Nothing),
                ' hides the element at 0.0 instead of dimming it.
                Return 0.0
            Else
                ' Any other input type throws InvalidCastException here.
                state = DirectCast(value, Boolean).Equals(Not Me.Inverted)
            End If
            ' Example: Inverted True with input True gives True.Equals(False) = False, so 0.35.
            Return Lookup(state)
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException
        End Function
    End Class
End Namespace
