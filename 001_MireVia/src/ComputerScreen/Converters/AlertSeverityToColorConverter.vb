' A WPF value converter that turns an alert severity into an entry from the application's theme
' colors resource dictionary. ConvertBack throws NotSupportedException, so it is for one-way
' bindings. It searches the merged dictionaries inside the first merged dictionary of the
' application resources for one whose Source contains "/Themes/Colors/", then returns the entry
' keyed "Informational", "Warning" or "Failed". Colors.White comes back when the value is not an
' AlertSeverity, when no such dictionary exists, or for an unlisted severity.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media

Namespace ComputerScreen.Converters
    Public Class AlertSeverityToColorConverter
        Implements IValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
            'get value from binding
            Dim alertSeverity As EvvaLinCommon.ManagedEnums.AlertSeverity

            Try
                alertSeverity = DirectCast(value, EvvaLinCommon.ManagedEnums.AlertSeverity)
            Catch ex As Exception
                'Failed to cast value, return white
                Return Colors.White
            End Try

            'find correct resource dictionary
            Dim resDictionary As ResourceDictionary = Nothing
            ' Item(0) requires the application resources to hold at least one merged dictionary;
            ' only the first theme-colors dictionary found is used.
            For Each dictionary As ResourceDictionary In Application.Current.Resources.MergedDictionaries.Item(0).MergedDictionaries
                If dictionary.Source.ToString.Contains("/Themes/Colors/") Then
                    resDictionary = dictionary
                    Exit For
                End If
            Next

            If resDictionary Is Nothing Then _
                Return Colors.White

            Select Case alertSeverity
                Case EvvaLinCommon.ManagedEnums.AlertSeverity.Informational
                    Return resDictionary.Item("Informational")
                Case EvvaLinCommon.ManagedEnums.AlertSeverity.Warning
                    Return resDictionary.Item("Warning")
                ' Error, Critical and Virus all map to the same "Failed" entry, so they look
                ' alike.
                Case EvvaLinCommon.ManagedEnums.AlertSeverity.[Error], EvvaLinCommon.ManagedEnums.AlertSeverity.Critical
                    Return resDictionary.Item("Failed")
                Case EvvaLinCommon.ManagedEnums.AlertSeverity.Virus
                    Return resDictionary.Item("Failed")
                Case Else
                    Return Colors.White
            End Select
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotSupportedException()
        End Function
    End Class
End Namespace
