' Maps a progress value to a distance that shrinks linearly from 350 at 0 to 0 at 1.
Imports System.Windows.Data
Imports System.Globalization

Namespace ComputerScreen.Converters
Public Class NotificationStateToMarginConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim progress As Double = DirectCast(value, Double)
        ' For example, a progress of 0.25 gives 350 - 87.5 = 262.5; dividing by 1 leaves progress
        ' unchanged.
        Return 350 - (((progress / 1))) * 350
    End Function

    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class
End Namespace
