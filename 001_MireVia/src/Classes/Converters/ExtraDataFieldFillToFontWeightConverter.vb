' Turns an extra field's pipe-separated Fill string into a font weight for a WPF binding. The
' field shows bold when the last segment is "1" or "2", and normal otherwise. ConvertBack always
' throws, so the binding can only be one-way.
Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows

Namespace Classes.Converters
    Public Class ExtraDataFieldFillToFontWeightConverter
        Implements IValueConverter

        Public Function Convert(value As Object,
                                targetType As Type,
                                parameter As Object,
                                culture As CultureInfo) As Object Implements IValueConverter.Convert

            Dim Fill As String = DirectCast(value, String)
            Dim result = Fill.Split("|"c)

            ' A Fill with no pipe splits into one segment and stays normal. For example,
            ' "A~B|Hint|2" ends in "2" and is bold, while "A~B|Hint|3" is normal. The value must
            ' be a non-null string, because Split is called on it directly.
            If (result.Length > 1) Then
                Dim temp As String
                Dim boldOptions() As String = {"1", "2"}
                temp = result.Last()
                If (boldOptions.Contains(temp)) Then
                    Return FontWeights.Bold
                End If
            End If
            Return FontWeights.Normal

        End Function

        Public Function ConvertBack(value As Object,
                                    targetType As Type,
                                    parameter As Object,
                                    culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
