''' <summary>
''' The localized strings for XAML bindings of the form <c>Path=[Global_Duration]</c>: the part
''' before the first underscore is the category, the rest the key (Global.Duration).
''' </summary>
Public Class TranslationSource

    Default Public ReadOnly Property Item(key As String) As String
        Get
            Dim fullKey As String = If(key, "")
            Dim sep As Integer = fullKey.IndexOf("_"c)
            If sep > 0 Then fullKey = fullKey.Substring(0, sep) & "." & fullKey.Substring(sep + 1)
            Return Localization.LocalizationService.Instance.GetString(fullKey)
        End Get
    End Property
End Class
