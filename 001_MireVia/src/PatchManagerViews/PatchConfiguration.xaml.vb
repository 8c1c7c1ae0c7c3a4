' Two button handlers switch the colour theme while the app runs. Each loads a theme dictionary
' from a pack URI and makes it the only merged dictionary of the application resources. It then
' merges those application resources into this view's own resources, so the view picks up the new
' colours.
Imports System.Windows
Imports System.Windows.Controls

Namespace PatchManagerViews
Public Class PatchConfiguration
    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Dim resources = New ResourceDictionary
        resources = System.Windows.Application.Current.Resources
        Dim themeDictionary = New ResourceDictionary With {.Source = New Uri("pack://application:,,,/IxbeDor;component/Themes/Colors/LightColorTheme.xaml")}
        ' Clearing first removes every other dictionary merged at application level, so the themes
        ' never stack. Keys that were defined only in an earlier merged dictionary stop resolving.
        resources.MergedDictionaries.Clear()
        resources.MergedDictionaries.Add(themeDictionary)
        Me.Resources.MergedDictionaries.Clear()
        Me.Resources.MergedDictionaries.Add(resources)
    End Sub

    Private Sub Button_Click_1(sender As Object, e As RoutedEventArgs)
        Dim resources = New ResourceDictionary
        resources = System.Windows.Application.Current.Resources
        ' Same steps as the handler above; only the theme file differs.
        Dim themeDictionary = New ResourceDictionary With {.Source = New Uri("pack://application:,,,/IxbeDor;component/Themes/Colors/DefaultColorTheme.xaml")}
        resources.MergedDictionaries.Clear()
        resources.MergedDictionaries.Add(themeDictionary)
        Me.Resources.MergedDictionaries.Clear()
        Me.Resources.MergedDictionaries.Add(resources)
    End Sub
End Class
End Namespace
