Imports System.Collections.Concurrent

Namespace EvvaLin.Interfaces
    ''' <summary>
    ''' Services the Control Center shares with plug-ins, one instance per service type.
    ''' </summary>
    Public Class ServiceLocator
        Private Shared ReadOnly _locator As New ServiceLocator
        Private ReadOnly _services As New ConcurrentDictionary(Of Type, Object)

        Public Shared ReadOnly Property Locator As ServiceLocator
            Get
                Return _locator
            End Get
        End Property

        ''' <summary>
        ''' Registers the instance that GetService(Of T) returns (a later one replaces it).
        ''' </summary>
        Public Sub RegisterSingletonService(Of T)(instance As T)
            _services(GetType(T)) = instance
        End Sub

        ''' <summary>
        ''' The registered instance; Nothing when none is.
        ''' </summary>
        Public Function GetService(Of T)() As T
            Dim instance As Object = Nothing
            If _services.TryGetValue(GetType(T), instance) Then Return DirectCast(instance, T)
            Return Nothing
        End Function
    End Class
End Namespace
