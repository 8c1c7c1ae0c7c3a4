Namespace Classes
    ''' <summary>
    ''' A caption in a context menu (e.g. the signed-in user's name at the top of the profile
    ''' menu): an entry with no command and no children, so choosing it does nothing.
    ''' </summary>
    Public Class ContextMenuHeader
        Inherits ContextMenuItem

        Public Sub New(header As String)
            MyBase.New(header)
        End Sub
    End Class

    ''' <summary>
    ''' The theme resource dictionary in force: set when the user's theme is applied to the
    ''' application's resources, for code that looks up the theme's brushes later.
    ''' </summary>
    Public NotInheritable Class CurrentlyAppliedThemeLibrary
        Private Sub New()
        End Sub

        Public Shared Property ThemeLibrary As System.Windows.ResourceDictionary
    End Class
End Namespace
