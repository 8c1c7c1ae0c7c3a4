Imports System.Runtime.CompilerServices

''' <summary>
''' Dictionary-style reads of the cache's Hashtables (objCache.Computers, Clients, Scripts ...)
''' that the commands and menus use.
''' </summary>
Public Module HashtableExtensions
    ''' <summary>The value stored under key, or Nothing when the table holds no such key.</summary>
    <Extension()>
    Public Function GetValue(table As Hashtable, key As Object) As Object
        If table Is Nothing OrElse key Is Nothing Then Return Nothing
        Return table(key)
    End Function

    ''' <summary>Sets value to the entry under key and returns True; returns False, value left unchanged, when there is none.</summary>
    <Extension()>
    Public Function TryGetValue(Of T)(table As Hashtable, key As Object, ByRef value As T) As Boolean
        If table Is Nothing OrElse key Is Nothing OrElse Not table.ContainsKey(key) Then Return False
        value = CType(table(key), T)
        Return True
    End Function
End Module
