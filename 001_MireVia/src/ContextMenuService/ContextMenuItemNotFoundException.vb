Namespace ContextMenuService
    ''' <summary>
    ''' Exposes the missing Guid so handlers can read it without parsing the message.
    ''' </summary>
    Public Class ContextMenuItemNotFoundException
        Inherits Exception

        ''' <summary>
        ''' Set by each constructor and never reassigned afterwards, so the Guid property always
        ''' returns the value the exception was created with.
        ''' </summary>
        Private _guid As Guid

        Public Sub New(notFoundGuid As Guid, innerException As Exception)
            ' The Guid is formatted with its default ToString, 32 hex digits in hyphenated groups,
            ' inside the message text.
            MyBase.New(String.Format("Context Menu Item with Guid {0} is not found.", notFoundGuid), innerException)

            _guid = notFoundGuid
        End Sub

        Public Sub New(notFoundGuid As Guid)
            MyBase.New(String.Format("Context Menu Item with Guid {0} is not found.", notFoundGuid))

            _guid = notFoundGuid
        End Sub

        Public ReadOnly Property Guid As Guid
            Get
                Return _guid
            End Get
        End Property

    End Class
End Namespace
