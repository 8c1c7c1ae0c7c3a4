' The hover counterpart of the alert severity converter. It maps severity to the "Informational
' Hover", "Warning Hover" or "Failed Hover" entry of the theme colors dictionary, found the same
' way inside the first merged dictionary. Unlike the non-hover converter, it reads all of these
' entries before choosing one. It returns Colors.White only when the cast fails or the severity is
' not listed. ConvertBack throws NotSupportedException, so it suits one-way bindings only.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media

Namespace ComputerScreen.Converters
    Public Class AlertSeverityToColorHoverConverter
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
            Dim resDictionary As New ResourceDictionary
            ' The instance created in the declaration is replaced by the query result.
            ' FirstOrDefault picks the first dictionary whose Source contains "/Themes/Colors/".
            resDictionary = Application.Current.Resources.MergedDictionaries.Item(0).MergedDictionaries.FirstOrDefault(Function(x) x.Source.ToString.Contains("/Themes/Colors/"))

            ' Each of these keys must hold a Brush, because the entries are assigned to Brush
            ' variables. Error, Critical and Virus all end up with the "Failed Hover" brush.
            Dim infoInitialBrush As Brush = resDictionary.Item("Informational Hover")
            Dim warInitialBrush As Brush = resDictionary.Item("Warning Hover")
            Dim errorInitialBrush As Brush = resDictionary.Item("Failed Hover")
            Dim virusInitialBrush As Brush = resDictionary.Item("Failed Hover")

            Select Case alertSeverity
                Case EvvaLinCommon.ManagedEnums.AlertSeverity.Informational
                    Return infoInitialBrush
                Case EvvaLinCommon.ManagedEnums.AlertSeverity.Warning
                    Return warInitialBrush
                Case EvvaLinCommon.ManagedEnums.AlertSeverity.[Error], EvvaLinCommon.ManagedEnums.AlertSeverity.Critical
                    Return errorInitialBrush
                Case EvvaLinCommon.ManagedEnums.AlertSeverity.Virus
                    Return virusInitialBrush
                Case Else
                    Return Colors.White
            End Select
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotSupportedException()
        End Function
    End Class
End Namespace
