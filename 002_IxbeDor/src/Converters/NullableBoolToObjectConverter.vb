Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows.Markup

Namespace Converters
    ''' <summary>
    ''' Maps a Boolean? to one of three values given in XAML: True, False or Null.
    ''' </summary>
    Public Class NullableBoolToObjectConverter
        Inherits MarkupExtension
        Implements IValueConverter

        Public Property [True] As Object
        Public Property [False] As Object
        Public Property Null As Object

        Public Overrides Function ProvideValue(serviceProvider As IServiceProvider) As Object
            Return Me
        End Function

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            If value Is Nothing OrElse Not TypeOf value Is Boolean Then Return Null
            Return If(DirectCast(value, Boolean), [True], [False])
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            If Equals(value, [True]) Then Return True
            If Equals(value, [False]) Then Return False
            If Equals(value, Null) Then Return Nothing
            Return DependencyProperty.UnsetValue
        End Function
    End Class

    ''' <summary>
    ''' True shows, False (or Nothing) collapses; Invert turns that round.
    ''' </summary>
    Public Class BooleanToVisibilityConverter
        Inherits MarkupExtension
        Implements IValueConverter

        Public Property Invert As Boolean

        Public Overrides Function ProvideValue(serviceProvider As IServiceProvider) As Object
            Return Me
        End Function

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            Dim visible = TypeOf value Is Boolean AndAlso DirectCast(value, Boolean)
            Return If(visible Xor Invert, Visibility.Visible, Visibility.Collapsed)
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return (TypeOf value Is Visibility AndAlso DirectCast(value, Visibility) = Visibility.Visible) Xor Invert
        End Function
    End Class
End Namespace
