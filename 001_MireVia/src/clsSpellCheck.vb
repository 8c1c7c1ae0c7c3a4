''' <summary>
''' Spell checking of ticket and note texts (loaded when the "LoadWord" option is on). Without a
''' word processor on this machine it checks against a word list: the words of
''' %ALLUSERSPROFILE%\Evvalin Client\dictionary.txt (one per line) plus the words the user adds.
''' </summary>
Friend Class clsSpellCheck
    Private ReadOnly m_Words As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly m_DictionaryFile As String = Environment.ExpandEnvironmentVariables("%ALLUSERSPROFILE%\Evvalin Client\dictionary.txt")

    Public Sub New()
        Try
            If IO.File.Exists(m_DictionaryFile) Then
                For Each line As String In IO.File.ReadAllLines(m_DictionaryFile)
                    If line.Trim() <> "" Then m_Words.Add(line.Trim())
                Next
            End If
        Catch ex As Exception
            LogEvent("Spell check dictionary error: " & ex.Message)
        End Try
    End Sub

    Private Shared Function WordsOf(text As String) As IEnumerable(Of String)
        Return System.Text.RegularExpressions.Regex.Matches(If(text, ""), "[\p{L}']+").Cast(Of System.Text.RegularExpressions.Match).Select(Function(m) m.Value.Trim("'"c)).Where(Function(w) w.Length > 1)
    End Function

    ''' <summary>
    ''' The words of the text that are not in the word list (none when there is no word list).
    ''' </summary>
    Public Function UnknownWords(text As String) As List(Of String)
        If m_Words.Count = 0 Then Return New List(Of String)
        Return WordsOf(text).Where(Function(w) Not m_Words.Contains(w)).Distinct(StringComparer.OrdinalIgnoreCase).ToList()
    End Function

    Public Function SpellingErrors(text As String) As Boolean
        Return UnknownWords(text).Count > 0
    End Function

    ''' <summary>
    ''' Tells the user the unknown words; with ask, the user may add them to the word list.
    ''' Returns True when the text may be kept as it is.
    ''' </summary>
    Public Function CheckSpelling(text As String, ask As Boolean) As Boolean
        Dim unknown As List(Of String) = UnknownWords(text)
        If unknown.Count = 0 Then Return True
        If Not ask Then Return False
        If MsgBox("Unknown words: " & String.Join(", ", unknown) & vbCrLf & "Add them to the dictionary?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Spelling") = MsgBoxResult.Yes Then
            For Each w As String In unknown
                m_Words.Add(w)
            Next
            Save()
        End If
        Return True
    End Function

    ''' <summary>
    ''' Checks every text box of a form.
    ''' </summary>
    Public Sub SpellCheck(form As Control)
        For Each c As Control In form.Controls
            If TypeOf c Is TextBoxBase AndAlso Not DirectCast(c, TextBoxBase).ReadOnly Then CheckSpelling(c.Text, True)
            If c.HasChildren Then SpellCheck(c)
        Next
    End Sub

    Private Sub Save()
        Try
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(m_DictionaryFile))
            IO.File.WriteAllLines(m_DictionaryFile, m_Words.OrderBy(Function(w) w))
        Catch ex As Exception
            LogEvent("Spell check dictionary error: " & ex.Message)
        End Try
    End Sub

    Public Sub Close()
        m_Words.Clear()
    End Sub
End Class
