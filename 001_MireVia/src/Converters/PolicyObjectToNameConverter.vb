Imports System.Windows.Data
Imports System.Globalization
Imports MireVia.PatchManagerModels

Namespace Converters

    ''' <summary>
    ''' Converts policy objects to strings for display in patch and device views. Policy objects are containers for IDs, Names and severities
    ''' </summary>
    Public Class PolicyObjectToNameConverter
        Implements IValueConverter

        ''' <summary>
        ''' Never returns Nothing, so the bound cell always shows some text.
        ''' </summary>
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            If value IsNot Nothing Then
                ' This is an exact type match, so a subclass of PolicyItem is not recognised and
                ' shows "--".
                If value.GetType = GetType(PolicyItem) Then 'from received data
                    Return CType(value, PolicyItem).PolicyName
                ElseIf value.GetType = GetType(String) Then 'from binding before collection update
                    ' Passed through unchanged. Any other type, numbers included, falls through to
                    ' "--".
                    Return value
                End If
            End If

            Return "--" 'policy we got is null or an unknown object
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotSupportedException
        End Function
    End Class
End Namespace
