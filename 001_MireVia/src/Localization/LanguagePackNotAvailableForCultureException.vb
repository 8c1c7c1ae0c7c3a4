' Exception raised when no language pack exists for a culture; it keeps that culture and names it
' in its message.
Imports System.Globalization

Namespace Localization

    Class LanguagePackNotAvailableForCultureException
        Inherits Exception

        Dim _culture As CultureInfo

        Public Sub New(culture As CultureInfo)
            MyBase.New(String.Format("Language Pack not available for {0}.", culture.EnglishName))
            _culture = culture
        End Sub
    End Class
End Namespace
