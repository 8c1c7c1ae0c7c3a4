' Formats a capacity given in megabytes as MB, GB, TB or PB, stepping by 1024 at each unit.
Imports System.Windows.Data
Imports System.Globalization

Namespace ComputerScreen.Converters
Public Class HardDriveCapacityToStringConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' The value must be a boxed Long; DirectCast throws for other numeric types.
        Dim capacity As Long = DirectCast(value, Long)
        ' Integer division picks the largest unit the value reaches. For example, 1536 fails the
        ' PB and TB tests but passes 1536 \ 1024 = 1, so 1.5 is printed as "1.5 GB".
        If capacity \ 1073741824 > 0 Then
            Return String.Format("{0} PB", Math.Round(capacity / 1073741824, 1).ToString("#,###.##"))
        End If
        If capacity \ 1048576 > 0 Then
            Return String.Format("{0} TB", Math.Round(capacity / 1048576, 1).ToString("#,###.##"))
        End If
        If capacity \ 1024 > 0 Then
            Return String.Format("{0} GB", Math.Round(capacity / 1024, 1).ToString("#,###.##"))
        End If
        ' Below 1024 the raw number is shown without rounding.
        Return String.Format("{0} MB", capacity)
    End Function

    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class
End Namespace
