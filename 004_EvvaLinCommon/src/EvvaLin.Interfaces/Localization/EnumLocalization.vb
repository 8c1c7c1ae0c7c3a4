Imports System.Runtime.CompilerServices

Namespace EvvaLin.Interfaces.Localization
    ''' <summary>
    ''' Names the localized text of an enum member: the localization category and key, and the
    ''' text shown when the language has none.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Field)>
    Public NotInheritable Class LocalizationKeyAttribute
        Inherits Attribute

        Public Sub New(category As String, key As String, defaultText As String)
            Me.Category = category
            Me.Key = key
            Me.DefaultText = defaultText
        End Sub

        Public ReadOnly Property Category As String
        Public ReadOnly Property Key As String
        Public ReadOnly Property DefaultText As String
    End Class

    Public Module EnumLocalizationExtensions
        ''' <summary>
        ''' The enum value's text in the user's language, as its LocalizationKey attribute names it;
        ''' the attribute's default text when the language has none, the member's name when the
        ''' member has no attribute.
        ''' </summary>
        <Extension()>
        Public Function GetLocalizationByAttribute(value As [Enum], localizer As ILocalizationService) As String
            Dim name As String = value.ToString()
            Dim field = value.GetType().GetField(name)
            Dim key = If(field Is Nothing, Nothing, CType(Attribute.GetCustomAttribute(field, GetType(LocalizationKeyAttribute)), LocalizationKeyAttribute))
            If key Is Nothing Then Return name
            Dim text As String = If(localizer Is Nothing, Nothing, localizer.GetString(key.Category, key.Key, True))
            Return If(String.IsNullOrEmpty(text) OrElse text = key.Key, key.DefaultText, text)
        End Function
    End Module
End Namespace
