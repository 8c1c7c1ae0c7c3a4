''' <summary>
''' Derived pages must set changes themselves. The base class only reads the flag and never
''' clears it.
''' </summary>
Public MustInherit Class PageViewModelBase
    Inherits IxbeDor.ViewModelBase

    ''' <summary>
    ''' Contains flag if there are any changes.
    ''' </summary>
    Protected changes As Boolean

    ''' <summary>
    ''' Releases changes and notifies about changes.
    ''' </summary>
    Public MustOverride Sub SaveChanges()

    ''' <summary>
    ''' Returns current value of changes flag.
    ''' </summary>
    Public ReadOnly Property HasChanges As Boolean
        Get
            Return changes
        End Get
    End Property
End Class
