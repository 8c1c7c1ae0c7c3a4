' Base view model for footer entries, holding the header text that is exposed through INamedItem.
Imports IxbeDor.Interfaces

Namespace ControlCenter.ViewModels.FooterItems
    Public MustInherit Class FooterItemViewModelBase
        Inherits IxbeDor.ViewModelBase
        Implements INamedItem

        Private _header As String

        Public Sub New(header As String)
            _header = header
        End Sub

        Public ReadOnly Property Header As String Implements INamedItem.Header
            Get
                Return _header
            End Get
        End Property

        ''' <summary>
        ''' Header has no setter, so this is the only way to change it and still raise the change
        ''' notification bindings need.
        ''' </summary>
        Protected Sub UpdateHeader(text As String)
            _header = text
            NotifyPropertyChanged(NameOf(Header))
        End Sub
    End Class
End Namespace
