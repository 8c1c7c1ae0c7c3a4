' Picks a numeric size from a two-number converter parameter. It returns the first number alone,
' or the product of both numbers when the bound Boolean and the ScaleCondition property are both
' true.
Imports System.Windows.Data
Imports System.Globalization
Namespace ComputerScreen.Converters
Public Class BooleanScaleConverter
    Implements IValueConverter

    'Gets or sets whether scaling should occur
    Public Property ScaleCondition As Boolean

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' The bound value must be a boxed Boolean, or DirectCast throws.
        Dim scaleStatus = DirectCast(value, Boolean)
        Dim condition = TryCast(parameter, IEnumerable)
        If TypeOf parameter IsNot IEnumerable Then
            Throw New ArgumentException("BooleanScaleConverter requires parameter to be IEnumerable")
        End If
        Dim pieces = condition.OfType(Of Object).Select(Function(o) System.Convert.ToDouble(o))
        If pieces.Count() <> 2 Then
            Throw New ArgumentException("BooleanScaleConverter requires IEnumerable parameter to have a length of exactly 2")
        End If
        If scaleStatus And ScaleCondition Then
            Return pieces.First() * pieces.Last()
        Else
            Return pieces.First()
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class
End Namespace
