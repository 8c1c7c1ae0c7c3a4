' Returns whether a bound integer is strictly greater than the configurable Cutoff.
Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
Public Class CutoffConverter
    Implements IValueConverter
    Private _Cutoff As Integer
    Public Property Cutoff() As Integer
        Get
            Return _Cutoff
        End Get
        Set(value As Integer)
            _Cutoff = value
        End Set
    End Property
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' DirectCast needs a boxed Integer, so any other type throws. With Cutoff 10, the value 10
        ' gives False and 11 gives True.
        Return DirectCast(value, Integer) > Cutoff
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
End Namespace
