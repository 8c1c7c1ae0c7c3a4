' Picks an icon constant for a SoftwareViewModel. It returns EXCLAMATION_SHIELD when the item is
' blacklisted and SHIELD when it is whitelisted. It returns ENVELOPE otherwise, or when the value
' is Nothing.
Imports System.Globalization
Imports System.Windows.Data
Imports IxbeDor.Classes

Namespace ComputerScreen.Converters
Public Class SoftwareListingToIconConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        If value Is Nothing Then
            Return Constants.Icons.ENVELOPE
        End If
        ' CType throws if the value is some other non-null type.
        Dim software As Global.MireVia.SoftwareViewModel = CType(value, Global.MireVia.SoftwareViewModel)
        ' Blacklisted is checked first, so an item flagged both ways shows the blacklist icon.
        If software.Blacklisted Then
            Return Constants.Icons.EXCLAMATION_SHIELD
        ElseIf software.Whitelisted Then
            Return Constants.Icons.SHIELD
        End If
        Return Constants.Icons.ENVELOPE

    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class
End Namespace
