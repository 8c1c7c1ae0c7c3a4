Imports System.IO

Namespace EvvaLin.Interfaces.Localization
    ''' <summary>
    ''' The user interface strings by category and key ("Category.Key" as one full key).
    ''' </summary>
    Public Interface ILocalizationService
        Function GetString(category As String, key As String, Optional fallBackToDefaultLanguage As Boolean = False) As String
        Function GetString(fullKey As String) As String
    End Interface

    ''' <summary>
    ''' Shared access to the strings for forms; the program sets LocalizationService at start.
    ''' Without a service, a key is shown as it is.
    ''' </summary>
    Public Class FormLocalizer
        Public Sub New()
        End Sub

        Public Shared Property LocalizationService As ILocalizationService

        Public Shared Function GetString(fullKey As String) As String
            If LocalizationService Is Nothing Then Return fullKey
            Return LocalizationService.GetString(fullKey)
        End Function
    End Class

    ''' <summary>
    ''' Reads an INI file: "[Section]" lines and "Key=Value" lines; section and key names are
    ''' compared without regard to case.
    ''' </summary>
    Public Class IniFile
        Private ReadOnly _sections As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)

        Public Sub New(path As String)
            If Not File.Exists(path) Then Return
            Dim current As Dictionary(Of String, String) = Nothing
            For Each raw As String In File.ReadAllLines(path)
                Dim line As String = raw.Trim()
                If line.Length = 0 OrElse line.StartsWith(";") OrElse line.StartsWith("#") Then Continue For
                If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                    Dim name As String = line.Substring(1, line.Length - 2).Trim()
                    If Not _sections.TryGetValue(name, current) Then
                        current = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                        _sections.Add(name, current)
                    End If
                ElseIf current IsNot Nothing AndAlso line.Contains("=") Then
                    Dim i As Integer = line.IndexOf("="c)
                    current(line.Substring(0, i).Trim()) = line.Substring(i + 1).Trim()
                End If
            Next
        End Sub

        Public Function GetString(section As String, key As String, defaultValue As String) As String
            Dim values As Dictionary(Of String, String) = Nothing
            Dim value As String = Nothing
            If _sections.TryGetValue(section, values) AndAlso values.TryGetValue(key, value) Then Return value
            Return defaultValue
        End Function
    End Class
End Namespace
