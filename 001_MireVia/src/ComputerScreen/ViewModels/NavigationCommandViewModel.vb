' Building blocks of a navigation tree. NavigationCommandViewModel holds the command, the display
' text and a visibility flag. NavigationSubMenuViewModel adds a Children collection typed to that
' same base class, so any entry, including another submenu, can be nested at any depth. Only
' visibility and the child collection are assigned through SetProperty. Command and Text are plain
' field writes.
Namespace ComputerScreen.ViewModels
  Public Class NavigationCommandViewModel
    Inherits IxbeDor.ViewModelBase

    ' <Summary>
    '   A generic ViewModel used to facilitate a navigation tree
    ' </Summary>
    Private _Command As Windows.Input.ICommand
    Public Property Command As Windows.Input.ICommand
      Get
        Return _Command
      End Get
      Set(value As Windows.Input.ICommand)
        _Command = value
      End Set
    End Property

    Private _Text As String
    Public Property Text As String
      Get
        Return _Text
      End Get
      Set(value As String)
        _Text = value
      End Set
    End Property

    ''' <summary>
    ''' Entries start hidden and stay hidden until IsVisible is set to True.
    ''' </summary>
    Private _isVisible As Boolean = False
    Public Property IsVisible As Boolean
      Get
        Return _isVisible
      End Get
      Set(value As Boolean)
        SetProperty(_isVisible, value, NameOf(IsVisible))
      End Set
    End Property
  End Class
End Namespace

Namespace ComputerScreen.ViewModels
  Public Class NavigationSubMenuViewModel
    Inherits NavigationCommandViewModel

    ' <Summary>
    '   A specilized version of the NavigationCommandViewModel designed to contain other NavigationCommandViewModels
    ' </Summary>
    Private _children As ObjectModel.ObservableCollection(Of NavigationCommandViewModel)
    Public Property Children As ObjectModel.ObservableCollection(Of NavigationCommandViewModel)
      Get
        ' Created lazily on first read, so the getter never returns Nothing. Even after the setter
        ' stores Nothing, the next read supplies a fresh empty collection, and callers can Add
        ' without a null check.
        If _children Is Nothing Then
          _children = New ObjectModel.ObservableCollection(Of NavigationCommandViewModel)
        End If
        Return _children
      End Get
      Set(value As ObjectModel.ObservableCollection(Of NavigationCommandViewModel))
        ' The property name is passed as a literal rather than NameOf, so renaming Children means
        ' editing this string too.
        Me.SetProperty(_children, value, "Children")
      End Set
    End Property
  End Class
End Namespace
