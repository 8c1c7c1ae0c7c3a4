' Picks a regular text brush from the theme colour dictionary by sign. Values above zero get the
' brush under "ThemeBrush_NegativeTextRegular", zero and below get
' "ThemeBrush_PositiveTextRegular", and non-numeric input returns Nothing. The dictionary is
' looked up again on each call.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media

Namespace Converters

    ''' <summary>
    ''' Converts integers to WPF media brushes for use in coloring WPF UI elements
    ''' </summary>
    Public Class PosNegNumberToColorConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            If IsNumeric(value) Then

                Dim mergedDics As Collections.ObjectModel.Collection(Of System.Windows.ResourceDictionary) = System.Windows.Application.Current.Resources.MergedDictionaries.Item(0).MergedDictionaries
                Dim colorResource As ResourceDictionary = mergedDics.FirstOrDefault(Function(x) x.Source.ToString.Contains("/Themes/Colors/"))

                Dim Positive As Brush = colorResource("ThemeBrush_PositiveTextRegular")
                Dim Negative As Brush = colorResource("ThemeBrush_NegativeTextRegular")

                ' CInt rounds before the test, so 0.4 counts as zero and gets the Positive key,
                ' while 0.6 becomes 1 and gets the Negative key.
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
