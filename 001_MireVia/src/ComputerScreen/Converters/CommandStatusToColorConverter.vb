' Maps a RemoteCommandStatus value to a brush from the application's theme colors dictionary. On
' every call it searches the merged dictionaries nested in the first application-level merged
' dictionary. It takes the first one whose Source contains "/Themes/Colors/" and reads the brushes
' from it by key.
Imports System.Windows
Imports System.Windows.Data
Imports EvvaLinCommon.ManagedEnums
Imports System.Globalization
Imports System.Windows.Media
Namespace ComputerScreen.Converters
''' <summary>Returns a brush based on Remote Command status</summary>
Public Class CommandStatusToColorConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim emptyDict As New ResourceDictionary
        ' Every entry in that nested list needs a Source, and a match must exist, for the key
        ' lookups below to work.
        Dim colorsDict As ResourceDictionary = Application.Current.Resources.MergedDictionaries(0).MergedDictionaries.FirstOrDefault(Function(x) x.Source.ToString.Contains("/Themes/Colors/"))
        Dim runningBrush As Brush = colorsDict("Informational")
        Dim failedBrush As Brush = colorsDict("Failed")
        ' Canceled shares the "Failed" brush, and Staging and Scheduled share "Neutral", so each
        ' of those pairs looks identical.
        Dim canceledBrush As Brush = colorsDict("Failed")
        Dim stagingBrush As Brush = colorsDict("Neutral")
        Dim scheduledBrush As Brush = colorsDict("Neutral")
        Dim succeededBrush As Brush = colorsDict("Success")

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
        ' Any status that is not listed above falls back to the "Failed" brush.
        Return canceledBrush
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function
End Class

End Namespace
