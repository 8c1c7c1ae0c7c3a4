Imports System.Globalization
Imports System.Windows.Data

Namespace ComputerScreen.Converters
''' <summary>
''' Turns a count of seconds into a days, hours, minutes and seconds string for a WPF binding,
''' converting one way only.
''' </summary>
Public Class SecondsToRunningTimeConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' Days are not capped. For example, 90061 seconds gives "1d 1h 1m 1s". CInt rounds
        ' fractional seconds.
        Dim runningTime As TimeSpan = TimeSpan.FromSeconds(CInt(value))
        ' Hours, minutes and seconds wrap within their units, and a negative count makes each part
        ' negative, so -61 gives "0d 0h -1m -1s".
        Return String.Format("{0}d {1}h {2}m {3}s", runningTime.Days, runningTime.Hours, runningTime.Minutes, runningTime.Seconds)
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class
End Namespace
