Imports Microsoft.Win32

''' <summary>
''' Performance counter names as the registry holds them (Perflib): the English names under
''' Perflib\009 and the names of the current language under Perflib\CurrentLanguage (or the
''' language's own key), each a multi-string of index / name pairs. Monitors store the English
''' names of the object and counter; the monitor windows show the local ones.
''' </summary>
Public Class PerfCounterRegistryNameCollection

    Private Const PerflibKey As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Perflib"

    ''' <summary>
    ''' Item(0): English name -> index, Item(1): index -> local name.
    ''' </summary>
    Public Function GetPerfCounterNamesToLocalCollection() As List(Of Hashtable)
        Dim english As Hashtable = ReadCounterNames("009")
        Dim local As Hashtable = ReadCounterNames(LocalLanguageKey())
        Return New List(Of Hashtable) From {Invert(english), local}
    End Function

    ''' <summary>
    ''' Item(0): local name -> index, Item(1): index -> English name.
    ''' </summary>
    Public Function GetPerfCounterNamesToEnglishCollection() As List(Of Hashtable)
        Dim english As Hashtable = ReadCounterNames("009")
        Dim local As Hashtable = ReadCounterNames(LocalLanguageKey())
        Return New List(Of Hashtable) From {Invert(local), english}
    End Function

    ''' <summary>
    ''' The local name of an English object or counter name; the name itself when the registry
    ''' does not know it.
    ''' </summary>
    Public Function GetPerfNameFromEnglishToLocal(name As String, englishNameToIndex As Hashtable, indexToLocalName As Hashtable) As String
        Return Translate(name, englishNameToIndex, indexToLocalName)
    End Function

    ''' <summary>
    ''' The English name of a local object or counter name; the name itself when the registry does
    ''' not know it.
    ''' </summary>
    Public Function GetPerfNameFromLocalToEnglish(name As String, localNameToIndex As Hashtable, indexToEnglishName As Hashtable) As String
        Return Translate(name, localNameToIndex, indexToEnglishName)
    End Function

    Private Shared Function Translate(name As String, nameToIndex As Hashtable, indexToName As Hashtable) As String
        If name Is Nothing OrElse nameToIndex Is Nothing OrElse indexToName Is Nothing Then Return name
        Dim index As Object = nameToIndex(name.Trim)
        If index IsNot Nothing AndAlso indexToName.ContainsKey(index) Then Return CStr(indexToName(index))
        Return name
    End Function

    ''' <summary>
    ''' The Perflib subkey of the user's language: CurrentLanguage where it exists, else the
    ''' primary language id in three hex digits (German 007, French 00C ...).
    ''' </summary>
    Private Shared Function LocalLanguageKey() As String
        Try
            Using k As RegistryKey = Registry.LocalMachine.OpenSubKey(PerflibKey & "\CurrentLanguage")
                If k IsNot Nothing Then Return "CurrentLanguage"
            End Using
        Catch
        End Try
        Return (Globalization.CultureInfo.CurrentUICulture.LCID And &H3FF).ToString("X3")
    End Function

    ''' <summary>
    ''' Index -> name of the "Counter" multi-string of a Perflib language key; empty when the key
    ''' or value is missing (no Windows performance library here).
    ''' </summary>
    Private Shared Function ReadCounterNames(languageKey As String) As Hashtable
        Dim names As New Hashtable
        Try
            Using k As RegistryKey = Registry.LocalMachine.OpenSubKey(PerflibKey & "\" & languageKey)
                If k Is Nothing Then Return names
                Dim pairs As String() = TryCast(k.GetValue("Counter"), String())
                If pairs Is Nothing Then Return names
                For i As Integer = 0 To pairs.Length - 2 Step 2
                    Dim index As Integer
                    If Integer.TryParse(pairs(i), index) AndAlso Not names.ContainsKey(index) Then names.Add(index, pairs(i + 1))
                Next
            End Using
        Catch ex As Exception
            LogEvent("PerfCounterRegistryNameCollection " & languageKey & ": " & ex.Message)
        End Try
        Return names
    End Function

    ''' <summary>
    ''' Name -> index (case-insensitive; the first index of a name wins).
    ''' </summary>
    Private Shared Function Invert(indexToName As Hashtable) As Hashtable
        Dim byName As New Hashtable(StringComparer.OrdinalIgnoreCase)
        For Each index As Integer In indexToName.Keys.Cast(Of Integer).OrderBy(Function(i) i)
            Dim name As String = CStr(indexToName(index))
            If Not byName.ContainsKey(name) Then byName.Add(name, index)
        Next
        Return byName
    End Function

End Class
