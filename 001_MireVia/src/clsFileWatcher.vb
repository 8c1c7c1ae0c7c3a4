''' <summary>
''' Watches a folder for files of a pattern (frmOutput's screenshot folder) and tells when one is
''' created or written.
''' </summary>
Public Class clsFileWatcher
    Implements IDisposable

    Private m_Watcher As IO.FileSystemWatcher

    ''' <summary>Raised with the full path of a file that was created or changed.</summary>
    Public Event FileChanged(fullPath As String)

    Public Sub Watch(folder As String, pattern As String)
        If m_Watcher IsNot Nothing Then m_Watcher.Dispose()
        If Not IO.Directory.Exists(folder) Then IO.Directory.CreateDirectory(folder)
        m_Watcher = New IO.FileSystemWatcher(folder, pattern) With {.NotifyFilter = IO.NotifyFilters.FileName Or IO.NotifyFilters.LastWrite}
        AddHandler m_Watcher.Created, AddressOf OnChanged
        AddHandler m_Watcher.Changed, AddressOf OnChanged
        m_Watcher.EnableRaisingEvents = True
    End Sub

    Private Sub OnChanged(sender As Object, e As IO.FileSystemEventArgs)
        RaiseEvent FileChanged(e.FullPath)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_Watcher IsNot Nothing Then
            m_Watcher.EnableRaisingEvents = False
            m_Watcher.Dispose()
            m_Watcher = Nothing
        End If
    End Sub
End Class
