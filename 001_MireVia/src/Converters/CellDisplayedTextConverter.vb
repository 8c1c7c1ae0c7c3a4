' Turns a grid cell's value into its displayed text, choosing the field by runtime type: a patch
' title, a group name, a patch's SetBy value, or the description of an integer read as a
' PatchStates value.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Markup
Imports DevExpress.Xpf.Grid
Imports MireVia.PatchManagerModels

Namespace Converters
Public Class CellDisplayedTextConverter
    Inherits MarkupExtension
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim realValue = TryCast(value, EditGridCellData)
        If TypeOf value Is PatchTitleItem Then
            Return TryCast(value, PatchTitleItem).Title
        ElseIf TypeOf value Is GroupNamesItem Then
            Return TryCast(value, GroupNamesItem).Name
        ElseIf TypeOf value Is PatchSetItem Then
            Return TryCast(value, PatchSetItem).SetBy
        ElseIf TypeOf value Is Integer Then
            ' The integer is cast to PatchStates, and GetDescription supplies the text.
            Return GetDescription(CType(CType(value, Integer), PatchStates))
        End If

        ' Values of any other type pass through unchanged.
        Return value
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' Edited values pass back unchanged, so this converter does not block two-way bindings.
        Return value
    End Function

    ''' <summary>
    ''' Returning this instance lets XAML use the converter inline as a markup extension, with no
    ''' resource entry.
    ''' </summary>
    Public Overrides Function ProvideValue(serviceProvider As IServiceProvider) As Object
        Return Me
    End Function
End Class
End Namespace
