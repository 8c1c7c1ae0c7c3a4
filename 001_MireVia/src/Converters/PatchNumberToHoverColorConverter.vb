' Picks a hover brush for a patch percentage. The constructor reads the low and medium thresholds
' once from the patch manager settings for the current user, falling back to 60 and 80. Each
' conversion then looks up the hover brushes in the application's colors theme dictionary. It
' compares the value against those thresholds: above medium is success, above low is warning, and
' anything else is failed.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data

Namespace Converters
Public Class PatchNumberToHoverColorConverter
    Implements IValueConverter
    Private _mediumThreshold As Integer
    Private _lowThreshold As Integer
    Private myPatchManagerSettings As PatchManagerSettingsRepository

    Public Sub New()
        myPatchManagerSettings = PatchManagerSettingsRepository.Instance
        ' A missing or non-integer setting leaves TryParse false, and the default is used.
        If Not Integer.TryParse(myPatchManagerSettings.GetSettingValue("Low", g_Permissions.User.UserID), _lowThreshold) Then
            _lowThreshold = 60
        End If
        If Not Integer.TryParse(myPatchManagerSettings.GetSettingValue("Medium", g_Permissions.User.UserID), _mediumThreshold) Then
            _mediumThreshold = 80
        End If
    End Sub

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim resourceDictionary As New ResourceDictionary()
        ' This expects the first merged dictionary of the application resources to hold the theme
        ' dictionaries.
        Dim mergedDictionaries = Application.Current.Resources.MergedDictionaries(0).MergedDictionaries
        ' The colors dictionary is the first one whose Source contains "/Themes/Colors/". The
        ' three brush keys below must exist in it.
        resourceDictionary = mergedDictionaries.FirstOrDefault(Function(x) x.Source.ToString().Contains("/Themes/Colors/"))

        Dim successfulColor = CType(resourceDictionary("Success Hover"), Media.Brush)
        Dim warningColor = CType(resourceDictionary("Warning Hover"), Media.Brush)
        Dim failedColor = CType(resourceDictionary("Failed Hover"), Media.Brush)
        
        ' Non-numeric input, including null, shows the success colour.
        If Not IsNumeric(value) Then
            Return successfulColor
        End If

        Dim number As Double = CType(value, Double)

        ' With the defaults, 85 is success, 70 is warning, and both 60 and 30 are failed.
        If number > _mediumThreshold Then
            Return successfulColor
        ElseIf number > _lowThreshold Then
            Return warningColor
        End If

        Return failedColor
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class
End Namespace
