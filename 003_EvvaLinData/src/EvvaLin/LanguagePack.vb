Imports EvvaLin.Data
Imports System.ComponentModel.DataAnnotations
Namespace Global.EvvaLin
''' <summary>
''' Declared in namespace EvvaLin, not EvvaLin.Data.Models. One row per culture code.
''' </summary>
Public Class LanguagePack
    <Key()>
    Public Property CultureCode As String
    Public Property ReadControl As Integer
End Class
End Namespace
