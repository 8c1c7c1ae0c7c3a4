' Reads the Counter multi-string values under the Perflib registry keys for the current language
' and for English (009), and turns them into lookup tables between counter index numbers and
' counter names so names can be translated between the two languages. Even entries of each value
' are treated as the index and the entry after each as its name. The obsolete functions build
' paired Hashtables for GetPerfNameFromLocalToEnglish or GetPerfNameFromEnglishToLocal. The newer
' ones build Dictionary(Of Integer, String) maps and combine them with MergeLeft. Errors while
' parsing are logged through the shared Logger, when set, and swallowed, leaving partial or empty
' tables.
Imports Microsoft.Win32
Imports System.Diagnostics
Imports EvvaLin.Interfaces
Public Module PerformanceCounterLocalizationHelpers
    ''' <summary>
    ''' Shared by every function in the module; when it is Nothing, the ?. calls drop errors without
    ''' logging them.
    ''' </summary>
    Public Property Logger As EvvaLin.Interfaces.ILogger

    ''' <summary>
    ''' Returns two Hashtables. Element 0 maps each current-language index string to its name, and
    ''' element 1 maps each English name to its index string, which is the pair
    ''' GetPerfNameFromEnglishToLocal expects. In both tables the first occurrence of a key is kept,
    ''' except where the duplicate rule below replaces it.
    ''' </summary>
    <Obsolete("Use GetCurrentLanguageIndexToNameMapping, GetEnglishIndexToNameMapping, GetDictionaryNormalizedToEnglish, GetDictionaryNormalizedToCurrentLanguage functions instead")>
    Friend Function GetPerfCounterNamesToLocalCollection() As List(Of Hashtable)
        Dim perfCounterNamesToLocalCollection As New List(Of Hashtable)
        Dim currentLanguageHash As New Hashtable
        Dim englishHash As New Hashtable
        ' Get index to name mapping in current language
        Dim counterKey As String = "Counter"
        ' OpenSubKey and GetValueKind sit outside the Try, so a failure opening the key or reading
        ' its value kind propagates to the caller instead of being logged.
        Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Perflib\CurrentLanguage\", False)
            If regKey.GetValueKind(counterKey) = RegistryValueKind.MultiString Then
                Dim nameValueArray As String() = CType(regKey.GetValue(counterKey), String())
                Try
                    ' Walks the array in pairs, and the bound Length - 2 drops a trailing unpaired
                    ' entry. For example, a length of 5 gives i = 0 and 2 only, and an empty array
                    ' runs no pass.
                    For i As Integer = 0 To nameValueArray.Length - 2 Step 2
                        ' First item - name
                        Dim name As String = nameValueArray(i)

                        ' Second item - value
                        Dim value As String = nameValueArray(i + 1)
                        If Not currentLanguageHash.ContainsKey(name) Then
                            ' Add to dictionary
                            currentLanguageHash.Add(name, value)
                        End If
                    Next
                Catch ex As Exception
                    Logger?.Error(String.Format("Error getting Performance Counter name index in current language. Ex: {0}", ex.Message))
                End Try
                'Close the registry key.
                regKey.Close()
            End If

        End Using

        Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Perflib\009\", False)
            If regKey.GetValueKind(counterKey) = RegistryValueKind.MultiString Then
                Dim nameValueArray As String() = CType(regKey.GetValue(counterKey), String())

                Try
                    For i As Integer = 0 To nameValueArray.Length - 2 Step 2
                        ' First item - name
                        Dim name As String = nameValueArray(i)

                        ' Second item - value
                        Dim value As String = nameValueArray(i + 1)
                        ' When an English name appears under more than one index, the first index
                        ' is kept. It is replaced only when this later index also appears in the
                        ' current-language table with a different name.
                        If Not englishHash.ContainsKey(value) Then
                            ' Add to dictionary
                            englishHash.Add(value, name)
                        Else
                            Try
                                If currentLanguageHash.ContainsKey(name) AndAlso currentLanguageHash.Item(name).ToString <> value Then
                                    englishHash(value) = name
                                End If
                            Catch ex As Exception
                                Logger?.Error(String.Format("Error getting Performance Counter name index in English. Ex: {0}", ex.Message))
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    Logger?.Error(String.Format("Error getting Performance Counter name index in English. Ex: {0}", ex.Message))
                End Try

            End If
            'Close the registry key.
            regKey.Close()
        End Using

        perfCounterNamesToLocalCollection.AddRange(New Hashtable() {currentLanguageHash, englishHash})
        Return perfCounterNamesToLocalCollection
    End Function

    ''' <summary>
    ''' Returns the reverse pairing of GetPerfCounterNamesToLocalCollection. Element 0 maps each
    ''' current-language name to its index string and element 1 maps each English index string to
    ''' its name, the shape GetPerfNameFromLocalToEnglish expects; for duplicate keys the first
    ''' entry wins.
    ''' </summary>
    <Obsolete("Use GetCurrentLanguageIndexToNameMapping, GetEnglishIndexToNameMapping, GetDictionaryNormalizedToEnglish, GetDictionaryNormalizedToCurrentLanguage functions instead")>
    Friend Function GetPerfCounterNamesToEnglishCollection() As List(Of Hashtable)
        Dim perfCounterNamesToEnglishCollection As New List(Of Hashtable)
        Dim currentLanguageHash As New Hashtable
        Dim englishHash As New Hashtable
        ' Get index to name mapping in current language
        Dim counterKey As String = "Counter"
        Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Perflib\CurrentLanguage\", False)
            If regKey.GetValueKind(counterKey) = RegistryValueKind.MultiString Then
                Dim nameValueArray As String() = CType(regKey.GetValue(counterKey), String())
                Try
                    For i As Integer = 0 To nameValueArray.Length - 2 Step 2
                        ' First item - name
                        Dim name As String = nameValueArray(i)

                        ' Second item - value
                        Dim value As String = nameValueArray(i + 1)
                        If Not currentLanguageHash.ContainsKey(value) Then
                            ' Add to dictionary
                            currentLanguageHash.Add(value, name)
                        End If
                    Next
                Catch ex As Exception
                    Logger?.Error(String.Format("Error getting Performance Counter name index in current language. Ex: {0}", ex.Message))
                End Try
            End If
            'Close the registry key.
            regKey.Close()
        End Using

        Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Perflib\009\", False)
            If regKey.GetValueKind(counterKey) = RegistryValueKind.MultiString Then
                Dim nameValueArray As String() = CType(regKey.GetValue(counterKey), String())
                Try
                    For i As Integer = 0 To nameValueArray.Length - 2 Step 2
                        ' First item - name
                        Dim name As String = nameValueArray(i)

                        ' Second item - value
                        Dim value As String = nameValueArray(i + 1)
                        ' Check if the dictionary already contains the value
                        If Not englishHash.ContainsKey(name) Then
                            ' Add to dictionary
                            englishHash.Add(name, value)
                        End If
                    Next
                Catch ex As Exception
                    Logger?.Error(String.Format("Error getting Performance Counter name index in English. Ex: {0}", ex.Message))
                End Try

            End If
            'Close the registry key.
            regKey.Close()
        End Using

        perfCounterNamesToEnglishCollection.AddRange(New Hashtable() {currentLanguageHash, englishHash})
        Return perfCounterNamesToEnglishCollection
    End Function

    ''' <summary>
    ''' Translates through the index: the local name is looked up in localLanguageCollection to get
    ''' an index string, which is then looked up in englishCollection. For example, with local {L:
    ''' 6} and English {6: E}, passing L returns E. A name missing from either table comes back
    ''' unchanged, and Nothing gives an empty string.
    ''' </summary>
    <Obsolete("Use GetCurrentLanguageIndexToNameMapping, GetEnglishIndexToNameMapping, GetDictionaryNormalizedToEnglish, GetDictionaryNormalizedToCurrentLanguage functions instead")>
    Public Function GetPerfNameFromLocalToEnglish(ByVal value As String, ByVal localLanguageCollection As Hashtable, ByVal englishCollection As Hashtable) As String
        If value Is Nothing Then
            Return String.Empty
        End If
        If localLanguageCollection.ContainsKey(value) AndAlso englishCollection.ContainsKey(localLanguageCollection.Item(value).ToString) Then
            Return englishCollection.Item(localLanguageCollection.Item(value).ToString).ToString
        Else
            Return value
        End If
    End Function

    ''' <summary>
    ''' Mirror of GetPerfNameFromLocalToEnglish: englishCollection maps the English name to an index
    ''' string and localLanguageCollection maps that index to the local name. So with English {E: 6}
    ''' and local {6: L}, E returns L, and unknown names are returned as given.
    ''' </summary>
    <Obsolete("Use GetCurrentLanguageIndexToNameMapping, GetEnglishIndexToNameMapping, GetDictionaryNormalizedToEnglish, GetDictionaryNormalizedToCurrentLanguage functions instead")>
    Public Function GetPerfNameFromEnglishToLocal(ByVal value As String, ByVal localLanguageCollection As Hashtable, ByVal englishCollection As Hashtable) As String
        If value Is Nothing Then
            Return String.Empty
        End If
        If englishCollection.ContainsKey(value) AndAlso localLanguageCollection.ContainsKey(englishCollection.Item(value).ToString) Then
            Return localLanguageCollection.Item(englishCollection.Item(value).ToString).ToString
        Else
            Return value
        End If
    End Function

    Public Function GetCurrentLanguageIndexToNameMapping() As Dictionary(Of Integer, String)
        Return (GetPerformanceCounterMapping("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Perflib\CurrentLanguage\"))
    End Function

    Public Function GetEnglishIndexToNameMapping() As Dictionary(Of Integer, String)
        Return (GetPerformanceCounterMapping("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Perflib\009\"))
    End Function

    ''' <summary>
    ''' Starts from the current-language map and lets every English entry override it, so the result
    ''' holds each index from either map, named in English wherever English has it.
    ''' </summary>
    Public Function GetDictionaryNormalizedToEnglish(ByVal currentLanguageMapping As IDictionary(Of Integer, String), ByVal englishMapping As IDictionary(Of Integer, String)) As Dictionary(Of Integer, String)
        Return (MergeLeft(currentLanguageMapping, englishMapping))
    End Function

    ''' <summary>
    ''' Starts from the English map and lets current-language entries override it, so an index
    ''' missing from the current language still gets its English name.
    ''' </summary>
    Public Function GetDictionaryNormalizedToCurrentLanguage(ByVal currentLanguageMapping As IDictionary(Of Integer, String), ByVal englishMapping As IDictionary(Of Integer, String)) As Dictionary(Of Integer, String)
        Return (MergeLeft(englishMapping, currentLanguageMapping))
    End Function

    ''' <summary>
    ''' Parses one Perflib key's Counter value into index-to-name pairs, skipping even entries that
    ''' are not integers and keeping the first name for a repeated index. A failure inside the loop
    ''' keeps the pairs read so far, while a failure opening or reading the key returns an empty
    ''' dictionary.
    ''' </summary>
    Private Function GetPerformanceCounterMapping(ByVal registryKey As String) As Dictionary(Of Integer, String)
        If String.IsNullOrEmpty(registryKey) Then
            Return (New Dictionary(Of Integer, String))
        End If
        Dim retVal As Dictionary(Of Integer, String)
        Try
            retVal = (New Dictionary(Of Integer, String))
            Dim counterKey As String = "Counter"

            'Open the Perflib key.
            Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey(registryKey, False)
                If regKey.GetValueKind(counterKey) = RegistryValueKind.MultiString Then
                    Dim nameValueArray() As String = CType(regKey.GetValue(counterKey), String())
                    Try
                        For i As Integer = 0 To nameValueArray.Length - 2 Step 2
                            Dim indexVal As Integer
                            If Integer.TryParse(nameValueArray(i), indexVal) Then
                                Dim value As String = nameValueArray(i + 1)
                                If Not retVal.ContainsKey(indexVal) Then
                                    retVal(indexVal) = value
                                End If
                            End If
                        Next
                    Catch ex As Exception
                        Logger?.Error(String.Format("Error getting Performance Counter mapping for key {0}. Ex: {1}", registryKey, ex.Message))
                    End Try

                    regKey.Close()
                End If
            End Using
        Catch ex As Exception
            Logger?.Error(String.Format("Error getting Performance Counter mapping. Ex: {0}", ex.Message))
            Return (New Dictionary(Of Integer, String))
        End Try
        Return (retVal)
    End Function

    ''' <summary>
    ''' Lists the names of a category's counters, sorted, and translated to the current language
    ''' when the culture is not en-US. Each counter name is found in the English map to get its
    ''' index, and that index is then looked up in the map normalised to the current language. For
    ''' example, with English {6: X} and normalised {6: Y}, a counter named X is listed as Y, while
    ''' names absent from the English map are listed as read. Any failure logs and returns an empty
    ''' list.
    ''' </summary>
    Public Function GetLocalizedPerformanceCounterArray(ByVal pc As PerformanceCounterCategory, Optional instance As String = Nothing) As ArrayList
        Dim englishMapping As Dictionary(Of Integer, String) = Nothing
        Dim normalizedToCurrentLanguage As Dictionary(Of Integer, String) = Nothing
        ' Only the exact culture name en-US skips translation; other English cultures such as
        ' en-GB still go through the registry maps.
        Dim notEnglish As Boolean = (Not System.Globalization.CultureInfo.CurrentCulture.Name = "en-US")
        Dim mapped As String = String.Empty
        Dim localizedArray As New ArrayList
        If notEnglish Then
            englishMapping = GetEnglishIndexToNameMapping()
            normalizedToCurrentLanguage = GetDictionaryNormalizedToCurrentLanguage(GetCurrentLanguageIndexToNameMapping(), englishMapping)
        End If
        Try
            'an InstanceDataCollection for each counter
            Dim counterDictionary As InstanceDataCollectionCollection = pc.ReadCategory
            ' VB string equality treats an empty string as equal to Nothing, so an empty instance
            ' name also reads the counters without an instance.
            For Each counter As PerformanceCounter In If(instance = Nothing, pc.GetCounters(), pc.GetCounters(instance))
                mapped = counter.CounterName
                If notEnglish AndAlso englishMapping IsNot Nothing Then
                    If englishMapping.ContainsValue(mapped) Then
                        Dim index As Integer = -1
                        ' Reverse lookup by linear scan; if several indices share this English
                        ' name, the first one met in enumeration order is used.
                        For Each key As Integer In englishMapping.Keys
                            If englishMapping.Item(key).Equals(mapped) Then
                                index = key
                                Exit For
                            End If
                        Next
                        If index <> -1 AndAlso normalizedToCurrentLanguage.ContainsKey(index) Then
                            mapped = normalizedToCurrentLanguage.Item(index)
                        End If
                    End If
                End If
                ' The test uses the original counter name, not the translated one, so only
                ' counters present in the ReadCategory snapshot are listed.
                If counterDictionary.Contains(counter.CounterName) Then
                    localizedArray.Add(mapped)
                End If
            Next
            localizedArray.Sort()
        Catch ex As Exception
            Logger?.Error(String.Format("Error getting Performance Counter Array. Ex: {0}", ex.Message))
            localizedArray = New ArrayList
        End Try
        Return localizedArray
    End Function

    ''' <summary>
    ''' Returns a new dictionary where keys from left dictionary are overwritten by 
    ''' those from right dictionary.
    ''' </summary>
    ''' <typeparam name="K">The dictionary key type</typeparam>
    ''' <typeparam name="V">The dictionary value type</typeparam>
    ''' <param name="leftDict">A dictionary</param>
    ''' <param name="rightDict">A dictionary</param>
    Private Function MergeLeft(Of K, V)(leftDict As IDictionary(Of K, V), rightDict As IDictionary(Of K, V)) As Dictionary(Of K, V)
        ' Copies leftDict so neither input is changed. For example, left {2: a, 4: b} with right
        ' {4: c} gives {2: a, 4: c}.
        Dim result As Dictionary(Of K, V) = New Dictionary(Of K, V)(leftDict)
        For Each pair As KeyValuePair(Of K, V) In rightDict
            result(pair.Key) = pair.Value
        Next
        Return (result)
    End Function
End Module
