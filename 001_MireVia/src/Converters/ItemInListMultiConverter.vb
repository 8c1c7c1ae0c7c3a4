' Returns whether the integer in the first binding value appears in the integer sequence in the
' second.
Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
Public Class ItemInListMultiConverter
    Implements IMultiValueConverter
    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' It returns False unless there are at least two values, the first is a boxed Integer, and
        ' the second implements IEnumerable(Of Integer), as a List(Of Integer) does.
        If values Is Nothing OrElse values.Length < 2 OrElse Not TypeOf values(0) Is Integer OrElse Not TypeOf values(1) Is IEnumerable(Of Integer) Then
            Return False
        End If

        Dim item = DirectCast(values(0), Integer)
        Dim list = CType(values(1), IEnumerable(Of Integer))

        Dim toReturn = list.Contains(item)

        Return toReturn
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class
End Namespace
