' Maps an integer approval state to display text for one-way WPF bindings, returning "Unknown" for
' any code outside 0 to 4.
Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
Public Class ApprovalStateToStringConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' The value is converted to Integer first, so a numeric string such as "2" also maps to
        ' "Approve".
        Select Case CType(value, Integer)
            Case 2
                Return "Approve"
            Case 4
                Return "Deny"
            Case 1
                Return "Ignore"
            Case 0
                Return "Not Set"
            Case 3
                Return "Remove"
            Case Else
                Return "Unknown"
        End Select
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' Reverse conversion always throws, so bindings must be one-way.
        Throw New NotSupportedException()
    End Function
End Class
End Namespace
