Imports System.Reflection

''' <summary>
''' Loads the libraries the console carries inside itself (manifest resources named
''' "&lt;assembly name&gt;.dll") when the runtime can't find them beside the program.
''' </summary>
Module modEmbeddedDLLs
    Private ReadOnly m_Loaded As New Dictionary(Of String, Assembly)(StringComparer.OrdinalIgnoreCase)

    Public Sub IntiEmbeddedDllHandler()
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveEmbedded
    End Sub

    Private Function ResolveEmbedded(sender As Object, args As ResolveEventArgs) As Assembly
        Dim name As String = New AssemblyName(args.Name).Name
        SyncLock m_Loaded
            If m_Loaded.ContainsKey(name) Then Return m_Loaded(name)
            Dim self As Assembly = Assembly.GetExecutingAssembly()
            Dim resource As String = self.GetManifestResourceNames().FirstOrDefault(Function(r) r.EndsWith("." & name & ".dll", StringComparison.OrdinalIgnoreCase) OrElse r.Equals(name & ".dll", StringComparison.OrdinalIgnoreCase))
            If resource Is Nothing Then Return Nothing
            Using s As IO.Stream = self.GetManifestResourceStream(resource)
                Dim data(CInt(s.Length) - 1) As Byte
                s.Read(data, 0, data.Length)
                Dim loaded As Assembly = Assembly.Load(data)
                m_Loaded(name) = loaded
                Return loaded
            End Using
        End SyncLock
    End Function
End Module
