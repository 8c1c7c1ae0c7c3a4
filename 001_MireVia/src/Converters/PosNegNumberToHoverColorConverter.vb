' Applies the same sign test as the regular converter but with hover brushes. Values above zero
' get "ThemeBrush_NegativeTextHover", zero or less get "ThemeBrush_PositiveTextHover", and
' non-numeric input returns Nothing.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media

Namespace Converters

    ''' <summary>
    ''' Converts integers to WPF media brushes for use in coloring WPF UI elements on highlight
    ''' </summary>
    Public Class PosNegNumberToHoverColorConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            If IsNumeric(value) Then
                ' The theme colours come from the first nested dictionary, under the application's
                ' first merged dictionary, whose Source contains "/Themes/Colors/"; this lookup
                ' repeats on every call.
                Dim mergedDics As Collections.ObjectModel.Collection(Of System.Windows.ResourceDictionary) = System.Windows.Application.Current.Resources.MergedDictionaries.Item(0).MergedDictionaries
                Dim colorResource As ResourceDictionary = mergedDics.FirstOrDefault(Function(x) x.Source.ToString.Contains("/Themes/Colors/"))

                Dim Positive As Brush = colorResource("ThemeBrush_PositiveTextHover")
                Dim Negative As Brush = colorResource("ThemeBrush_NegativeTextHover")

                ' CInt rounds first, so "-3" and 0.4 both get the Positive hover brush.
                If CInt(value) > 0 Then
                    Return Negative
                ElseIf CInt(value) <= 0 Then
                    Return Positive
                End If
            End If

            Return Nothing
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotSupportedException
        End Function
    End Class
End Namespace
