' Builds the choice list for an extra field from the first pipe-separated segment of its Fill
' string. That segment is read either as a lookup name or as an inline tilde-separated list.
Imports System.Globalization
Imports System.Windows.Data

Namespace Classes.Converters
    Public Class ExtraDataFieldFillToItemsConverter
        Implements IValueConverter

        Public Function Convert(value As Object,
                                targetType As Type,
                                parameter As Object,
                                culture As CultureInfo) As Object Implements IValueConverter.Convert
            Dim fillValue As String = DirectCast(value, String)

            ' A leading tilde marks a lookup: "~Colors|Tip" loses the tilde and passes "Colors" to
            ' objdbfrm.GetValues. Without it, "Red~Green|Tip" returns the array {"Red", "Green"}.
            If (fillValue.StartsWith("~")) Then
                fillValue = fillValue.Split("|"c)(0).TrimStart("~"c)
                Return objdbfrm.GetValues(fillValue)
            Else
                Return fillValue.Split("|"c)(0).Split("~"c)
            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
