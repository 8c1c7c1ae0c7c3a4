''' <summary>
''' The registry tree of the editor as text (the agent's answers to commands 206 and 208, and the
''' cache stored between sessions). A key is keyMark &amp; name &amp; ":+:" &amp; its body &amp; ":-:";
''' its body holds its subkeys first and then, when its values are known, valueMark &amp; values
''' (the ":"-separated "name,type,data" entries that AddValues shows and a node's Tag keeps).
''' A key whose values were never fetched keeps Tag Nothing, so selecting it asks the agent.
''' </summary>
Partial Public Class frmRegEdit

    Private Const KeyOpen As String = ":+:"
    Private Const KeyClose As String = ":-:"

    ''' <summary>
    ''' Loads cache into the tree. With parent Nothing the tree is rebuilt from the keys at the
    ''' top of cache; otherwise the keys are added under parent and a value part at the top level
    ''' becomes parent's values.
    ''' </summary>
    Private Sub LoadCache(ByVal tree As TreeView, ByVal keyMark As String, ByVal valueMark As String, ByVal cache As String, ByVal parent As TreeNode)
        If cache Is Nothing Then cache = ""
        tree.BeginUpdate()
        Try
            If parent Is Nothing Then tree.Nodes.Clear()
            Dim pos As Integer = 0
            Dim values As String = LoadCacheLevel(If(parent Is Nothing, tree.Nodes, parent.Nodes), keyMark, valueMark, cache, pos)
            If parent IsNot Nothing Then
                ' A fetched key always gets a Tag, also without values, so it is not asked again.
                parent.Tag = If(values, "")
            End If
        Finally
            tree.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the entries of one level from pos up to its ":-:" (or the end), adding the keys to
    ''' nodes; returns the level's values, or Nothing when it has none.
    ''' </summary>
    Private Function LoadCacheLevel(ByVal nodes As TreeNodeCollection, ByVal keyMark As String, ByVal valueMark As String, ByVal cache As String, ByRef pos As Integer) As String
        Dim values As String = Nothing
        Do While pos < cache.Length
            If String.CompareOrdinal(cache, pos, KeyClose, 0, KeyClose.Length) = 0 Then
                pos += KeyClose.Length
                Exit Do
            ElseIf String.CompareOrdinal(cache, pos, keyMark, 0, keyMark.Length) = 0 AndAlso cache.IndexOf(KeyOpen, pos, StringComparison.Ordinal) > pos Then
                Dim nameEnd As Integer = cache.IndexOf(KeyOpen, pos, StringComparison.Ordinal)
                Dim node As TreeNode = nodes.Add(cache.Substring(pos + keyMark.Length, nameEnd - pos - keyMark.Length))
                pos = nameEnd + KeyOpen.Length
                Dim keyValues As String = LoadCacheLevel(node.Nodes, keyMark, valueMark, cache, pos)
                If keyValues IsNot Nothing Then node.Tag = keyValues
            ElseIf String.CompareOrdinal(cache, pos, valueMark, 0, valueMark.Length) = 0 Then
                ' The values run to the close of their key.
                Dim valueEnd As Integer = cache.IndexOf(KeyClose, pos, StringComparison.Ordinal)
                If valueEnd < 0 Then valueEnd = cache.Length
                values = cache.Substring(pos + valueMark.Length, valueEnd - pos - valueMark.Length)
                pos = valueEnd
            Else
                ' Anything else (such as the "-9999" of a failed command) ends the level.
                pos = cache.Length
            End If
        Loop
        Return values
    End Function

    ''' <summary>
    ''' The text of node and its subkeys in the form LoadCache reads.
    ''' </summary>
    Private Function SaveCache(ByVal node As TreeNode, ByVal keyMark As String, ByVal valueMark As String) As String
        Dim text As New System.Text.StringBuilder
        text.Append(keyMark).Append(node.Text).Append(KeyOpen)
        For Each child As TreeNode In node.Nodes
            text.Append(SaveCache(child, keyMark, valueMark))
        Next
        If node.Tag IsNot Nothing Then text.Append(valueMark).Append(node.Tag.ToString())
        text.Append(KeyClose)
        Return text.ToString()
    End Function

    ''' <summary>
    ''' Two-digit seconds for the status bar: "7" becomes "07".
    ''' </summary>
    Private Shared Function addZero(ByVal value As String) As String
        If value.Length = 1 Then Return "0" & value
        Return value
    End Function

End Class
