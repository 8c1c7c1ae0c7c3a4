Namespace Localization
    ''' <summary>
    ''' One localized string of a view, declared as a resource in the view's XAML
    ''' (<c>&lt;local:ChangePasswordViewLocalization x:Key="LocalizedTitle" Key="Title" /&gt;</c>) and
    ''' bound with <c>Path=Value</c>. The string is read from LocalizationService under the view's
    ''' category, falling back to the default language.
    ''' </summary>
    Public MustInherit Class ViewLocalization

        Public Property Key As String

        Protected MustOverride ReadOnly Property Category As String

        Public ReadOnly Property Value As String
            Get
                Return LocalizationService.Instance.GetString(Category, Key, True)
            End Get
        End Property
    End Class

    Public Class ChangePasswordViewLocalization
        Inherits ViewLocalization

        Protected Overrides ReadOnly Property Category As String
            Get
                Return "ChangePasswordView"
            End Get
        End Property
    End Class

    Public Class UserPreferencesViewLocalization
        Inherits ViewLocalization

        Protected Overrides ReadOnly Property Category As String
            Get
                Return "UserPreferencesView"
            End Get
        End Property
    End Class
End Namespace
