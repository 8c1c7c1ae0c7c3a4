' Reduces a maintenance mode integer to one of two flags, -1 or 1.
Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
Public Class MaintenanceModeFlagConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' The type check is exact, so a Long or a String yields Nothing.
        If value IsNot Nothing AndAlso value.GetType() Is GetType(Integer) Then
            Dim flag = CType(value, Integer)
            ' Only -1 is kept; every other value collapses to 1, so both 0 and 2 become 1.
            If flag <> -1 Then flag = 1
            Return flag
        End If
        Return Nothing
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class
End Namespace
