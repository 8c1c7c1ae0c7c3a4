Namespace Integrations.Classes
    ''' <summary>
    ''' The resources (brushes, styles) a client of this library themes its controls with. A
    ''' library given here is merged into the application's resources.
    ''' </summary>
    Public MustInherit Class ThemeInfoBase

        Protected Sub New()
        End Sub

        Protected Sub New(library As ResourceDictionary)
            Me.Library = library
            If library IsNot Nothing AndAlso Application.Current IsNot Nothing AndAlso
               Not Application.Current.Resources.MergedDictionaries.Contains(library) Then
                Application.Current.Resources.MergedDictionaries.Add(library)
            End If
        End Sub

        Public ReadOnly Property Library As ResourceDictionary
    End Class
End Namespace
