Namespace Interfaces
    ''' <summary>
    ''' An item identified by a numeric key (a database id); 0 is the root or a new item.
    ''' </summary>
    Public Interface IKeyedItem
        ReadOnly Property Key As Integer
    End Interface

    ''' <summary>
    ''' An item shown by its header text; lists sort on it.
    ''' </summary>
    Public Interface INamedItem
        ReadOnly Property Header As String
    End Interface

    ''' <summary>
    ''' An item of a list or tree that can be selected.
    ''' </summary>
    Public Interface IListItem
        Property IsSelected As Boolean
    End Interface

    ''' <summary>
    ''' An item holding child items that bound views watch.
    ''' </summary>
    Public Interface IParent(Of T)
        ReadOnly Property Children As IBindableCollection(Of T)
    End Interface

    ''' <summary>
    ''' Where the controls of this library report exceptions they catch; the console plugs in its
    ''' own logger.
    ''' </summary>
    Public Interface IPresentationLogger
        Sub LogException(ex As Exception, additionalInfo As String)
    End Interface
End Namespace
