' In-memory key-to-object store backed by a ConcurrentDictionary, so calls from several threads
' need no outside locking.
Imports EvvaLin.Interfaces

Namespace DataAccessLayer
    Public Class CacheProvider
        Implements ICacheProvider

        Private cache As New System.Collections.Concurrent.ConcurrentDictionary(Of String, Object)

        Public Sub Destroy(key As String) Implements ICacheProvider.Destroy
            ' Removing a key that is absent does nothing.
            cache.TryRemove(key, Nothing)
        End Sub

        Public Function [Get](key As String) As Object Implements ICacheProvider.Get
            Dim value As Object = Nothing
            cache.TryGetValue(key, value)
            Return value
        End Function

        ''' <summary>
        ''' A missing key returns Nothing, which for a value type reads as its default, such as 0; a
        ''' stored value of another type makes DirectCast throw.
        ''' </summary>
        Public Function [Get](Of T)(key As String) As T Implements ICacheProvider.Get
            Dim r = [Get](key)
            If r Is Nothing Then Return Nothing
            Return DirectCast([Get](key), T)
        End Function

        Public Sub [Set](key As String, value As Object) Implements ICacheProvider.Set
            ' Set always overwrites any existing value for the key.
            cache.AddOrUpdate(key, value, Function(existingKey, existingValue) value)
        End Sub
    End Class
End Namespace
