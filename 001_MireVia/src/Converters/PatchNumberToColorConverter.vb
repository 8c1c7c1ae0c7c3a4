' Colours a number with the theme's Success, Warning or Failed brush, using two thresholds that
' are read once when the converter is created. The constructor takes the "Low" and "Medium"
' settings for the user ID from g_Permissions out of the settings repository singleton, falling
' back to 60 and 80. Convert compares each value with those cached thresholds and looks up the
' brushes on every call. Non-numeric input gets Success.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media
Imports MireVia.PatchManagerRepositories

Namespace Converters

    ''' <summary>
    ''' Converts integers to WPF media brushes for use in coloring WPF UI elements
    ''' </summary>
    Public Class PatchNumberToColorConverter
        Implements IValueConverter

        Private _mediumThreshold As Integer
        Private _lowThreshold As Integer
        Private myPatchManagerSettings As PatchManagerSettingsRepository

        ''' <summary>
        ''' Initializes the converter by getting percentage settings from approval policy
        ''' </summary>
        Public Sub New()
            myPatchManagerSettings = PatchManagerSettingsRepository.Instance

            ' A missing or non-integer setting such as "70.5" fails TryParse, and the default is
            ' then assigned.
            If Not Integer.TryParse(myPatchManagerSettings.GetSettingValue("Low", g_Permissions.User.UserID), _lowThreshold) Then
                _lowThreshold = 60 'setting percentage low is missing, use default value
            End If

            If Not Integer.TryParse(myPatchManagerSettings.GetSettingValue("Medium", g_Permissions.User.UserID), _mediumThreshold) Then
                _mediumThreshold = 80 'setting percentage medium is missing, use default value
            End If
        End Sub

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

            ' The colour dictionary is the first nested dictionary of the application's first
            ' merged dictionary whose Source contains "/Themes/Colors/".
            Dim mergedDics As Collections.ObjectModel.Collection(Of System.Windows.ResourceDictionary) = System.Windows.Application.Current.Resources.MergedDictionaries.Item(0).MergedDictionaries
            Dim colorResource As ResourceDictionary = mergedDics.FirstOrDefault(Function(x) x.Source.ToString.Contains("/Themes/Colors/"))
            Dim resultBrush As Brush

            Dim okBrush As Brush = colorResource("Success")
            Dim warningBrush As Brush = colorResource("Warning")
            Dim failedBrush As Brush = colorResource("Failed")

            'convert value to numeric
            If Not IsNumeric(value) Then Return okBrush

            Dim intValue As Double = CDbl(value)

            ' Both tests are strict and done in Double: with the defaults, 85 and 80.5 give
            ' Success, 80 and 61 give Warning, and 60 or below gives Failed.
            If intValue > _mediumThreshold Then
                resultBrush = okBrush
            ElseIf intValue > _lowThreshold Then
                resultBrush = warningBrush
            Else
                resultBrush = failedBrush
            End If

            Return resultBrush
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotSupportedException
        End Function
    End Class
End Namespace
