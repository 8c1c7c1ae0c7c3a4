' Defines an exception reporting that a context menu item provider with a given Guid was not
' found; both constructors put the Guid into the message and keep it in ProviderGuid.
Namespace ContextMenuService
Public Class ContextMenuItemProviderNotFoundException
    Inherits Exception

    Private _providerGuid As Guid

    Public ReadOnly Property ProviderGuid As Guid
        Get
            Return _providerGuid
        End Get
    End Property


    ''' <summary>
    ''' This overload wraps the exception that caused the lookup to fail.
    ''' </summary>
    Public Sub New(notFoundProviderGuid As Guid, innerException As Exception)
        MyBase.New(String.Format("Context Menu Item Provider with Guid {0} is not found.", notFoundProviderGuid), innerException)
        _providerGuid = notFoundProviderGuid
    End Sub

    Public Sub New(notFoundProviderGuid As Guid)
        MyBase.New(String.Format("Context Menu Item Provider with Guid {0} is not found.", notFoundProviderGuid))
        _providerGuid = notFoundProviderGuid
    End Sub
End Class
End Namespace
