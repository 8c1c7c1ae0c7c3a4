' Adds no behaviour to ThemeInfoBase; the second constructor hands a resource dictionary to the
' base.
Imports System.Windows

Public Class ClientThemeInfo : Inherits IxbeDor.Integrations.Classes.ThemeInfoBase
    Public Sub New()
    End Sub

    Public Sub New(library As ResourceDictionary)
        MyBase.New(library)
    End Sub
End Class
