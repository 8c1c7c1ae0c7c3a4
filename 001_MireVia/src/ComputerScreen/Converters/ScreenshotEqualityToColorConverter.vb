' Returns one of two bound values depending on whether two ScreenshotViewModel instances share the
' same Name. It expects four values: the two view models, then the result for a match, then the
' result otherwise.
Imports System.Globalization
Imports System.Windows.Data
Imports IxbeDor.Classes
Namespace ComputerScreen.Converters
Public Class ScreenshotEqualityToColorConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' With any count other than four, or with any value Nothing, it returns Nothing.
        If values.Length = 4 AndAlso Not values.Any(Function(o) o Is Nothing) Then
            ' Both of the first two values must be ScreenshotViewModel instances, or DirectCast
            ' throws.
            If DirectCast(values(0), ViewModels.ScreenshotViewModel).Name = DirectCast(values(1), ViewModels.ScreenshotViewModel).Name Then
                Return values(2)
            Else
                Return values(3)
            End If
        End If
        Return Nothing
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class
End Namespace
