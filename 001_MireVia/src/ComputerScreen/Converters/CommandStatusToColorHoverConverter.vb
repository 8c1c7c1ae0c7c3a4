' Maps a RemoteCommandStatus value to its hover brush. It uses the same dictionary search as
' CommandStatusToColorConverter, but every key ends in " Hover". The dictionary is located again
' on every call, taking the first merged dictionary inside the first application-level merged
' dictionary whose Source contains "/Themes/Colors/".
Imports System.Windows
Imports System.Windows.Data
Imports EvvaLinCommon.ManagedEnums
Imports System.Globalization
Imports System.Windows.Media
Namespace ComputerScreen.Converters
''' <summary>Returns a brush based on Remote Command Hover status</summary>
Public Class CommandStatusToColorHoverConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim emptyDict As New ResourceDictionary
        ' A match must exist, and every entry checked needs a Source, or the lookups below cannot
        ' run.
        Dim colorsDict As ResourceDictionary = Application.Current.Resources.MergedDictionaries(0).MergedDictionaries.FirstOrDefault(Function(x) x.Source.ToString.Contains("/Themes/Colors/"))
        Dim runningBrush As Brush = colorsDict("Informational Hover")
        Dim failedBrush As Brush = colorsDict("Failed Hover")
        ' Canceled reuses "Failed Hover", and Staging and Scheduled both use "Neutral Hover".
        Dim canceledBrush As Brush = colorsDict("Failed Hover")
        Dim stagingBrush As Brush = colorsDict("Neutral Hover")
        Dim scheduledBrush As Brush = colorsDict("Neutral Hover")
        Dim succeededBrush As Brush = colorsDict("Success Hover")


        Select Case DirectCast(value, RemoteCommandStatus)
            Case RemoteCommandStatus.Running
                Return runningBrush
            Case RemoteCommandStatus.Failed
                Return failedBrush
            Case RemoteCommandStatus.Canceled
                Return canceledBrush
            Case RemoteCommandStatus.Staging
                Return stagingBrush
            Case RemoteCommandStatus.Scheduled
                Return scheduledBrush
            Case RemoteCommandStatus.Succeeded
                Return succeededBrush
        End Select
        ' Statuses outside the six cases get the "Failed Hover" brush.
        Return canceledBrush
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function
End Class

End Namespace
