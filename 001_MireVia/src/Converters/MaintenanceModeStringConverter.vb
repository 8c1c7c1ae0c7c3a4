' Describes a maintenance mode code as text, returning an empty string for anything that is not a
' boxed Integer.
Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
Public Class MaintenanceModeStringConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        If value IsNot Nothing AndAlso value.GetType() Is GetType(Integer) Then
            Dim flag = CType(value, Integer)
            ' Only 1 and 2 have their own text.
            Select Case flag
                Case 1
                    Return "Alerts Disabled"
                Case 2
                    Return "Scripts Disabled"
                ' Every other integer, including 0 and -1, reads as both scripts and alerts
                ' disabled.
                Case Else
                    Return "Scripts and Alerts Disabled"
            End Select
        End If

        Return ""
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class
End Namespace
