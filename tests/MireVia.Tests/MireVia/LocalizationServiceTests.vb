Imports MireVia.Localization
Imports Xunit

''' <summary>
''' LocalizationService: strings of the session's language, the default language for the ones
''' missing there.
''' </summary>
Public Class LocalizationServiceTests
    Public Sub New()
        SignIn()
        Run("DELETE FROM localizationresources WHERE Category='FTest'")
        Run("INSERT INTO localizationresources (Category,`Key`,CultureCode,Value) VALUES ('FTest','Hello','en-US','Hello there'),('FTest','Bye','en-US','Goodbye'),('FTest','Bye','de-DE','Tschuess')")
    End Sub

    Private Function NewService(culture As String) As LocalizationService
        Dim service As New LocalizationService()
        service.ConnectionSettings = NewConfig()
        service.CultureCode = culture
        Return service
    End Function

    <Fact>
    Public Sub GetString_FallsBackToTheDefaultLanguage()
        Dim service As LocalizationService = NewService("de-DE")
        Assert.Equal("Tschuess", service.GetString("FTest", "Bye", True))
        Assert.Equal("Hello there", service.GetString("FTest", "Hello", True))
    End Sub

    <Fact>
    Public Sub GetString_WithoutFallback_ShowsTheKeyOfAMissingString()
        Dim service As LocalizationService = NewService("de-DE")
        Assert.Equal("Hello", service.GetString("FTest", "Hello"))
        Assert.Equal("Nowhere", service.GetString("FTest", "Nowhere", True))
    End Sub
End Class
