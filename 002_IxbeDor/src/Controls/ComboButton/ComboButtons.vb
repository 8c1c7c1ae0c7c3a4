Imports System.ComponentModel
Imports System.Windows.Input
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces

Namespace Controls.ComboButton.Interfaces
    ''' <summary>
    ''' A button of a grid header: it runs its command, or, with children, opens them as a
    ''' drop-down. The grid gives it its selection as CommandParameter.
    ''' </summary>
    Public Interface IComboButtonViewModel
        Inherits INotifyPropertyChanged

        ''' <summary>
        ''' How the button shows: normally, greyed out, or not at all.
        ''' </summary>
        Enum VisibleState
            Normal
            Disabled
            Hidden
        End Enum

        ReadOnly Property Header As String
        ReadOnly Property Command As ICommand
        Property CommandParameter As Object
        ReadOnly Property Children As IBindableCollection(Of IContextMenuItem)
        ReadOnly Property IconProviderGuid As Guid
        ReadOnly Property IconValue As Integer
        ReadOnly Property State As VisibleState
    End Interface
End Namespace

Namespace Controls.ComboButton.Classes
    ''' <summary>
    ''' Something that runs a command with a parameter (menu entries, header buttons).
    ''' </summary>
    Public Interface ICommandHolder
        ReadOnly Property Command As ICommand
        Property CommandParameter As Object
    End Interface

    ''' <summary>
    ''' A grid that can be shown or hidden by its host.
    ''' </summary>
    Public Interface IVisibileGridControlViewModel
        Property IsVisible As Boolean
    End Interface

    ''' <summary>
    ''' A header button with a command, or a drop-down of menu entries. Without children and
    ''' without a command it shows as VisibleStateWithNoChildren says.
    ''' </summary>
    Public Class ComboButtonViewModel
        Inherits ViewModelBase
        Implements Interfaces.IComboButtonViewModel, ICommandHolder

        Private ReadOnly _command As IPermissionCommand
        Private ReadOnly _header As String
        Private _commandParameter As Object
        Private ReadOnly _children As New BindableCollection(Of IContextMenuItem)

        Public Sub New(command As ICommand, header As String, iconProviderGuid As Guid, iconValue As Integer)
            ' A plain ICommand (an add-on's) is wrapped, so Command is always a permission command.
            _command = If(TryCast(command, IPermissionCommand),
                          If(command Is Nothing, Nothing, New RelayCommand(AddressOf command.Execute, AddressOf command.CanExecute)))
            _header = header
            Me.IconProviderGuid = iconProviderGuid
            Me.IconValue = iconValue
            AddHandler _children.CollectionChanged, Sub(s, e) NotifyPropertyChanged("State")
        End Sub

        Public Sub New(children As IEnumerable(Of IContextMenuItem), header As String, iconProviderGuid As Guid, iconValue As Integer)
            Me.New(CType(Nothing, ICommand), header, iconProviderGuid, iconValue)
            If children IsNot Nothing Then _children.AddRange(children, True)
        End Sub

        ''' <summary>
        ''' A button that only opens its children: no header text, no icon.
        ''' </summary>
        Public Sub New(children As IEnumerable(Of IContextMenuItem))
            Me.New(children, Nothing, Guid.Empty, 0)
        End Sub

        Public Overridable ReadOnly Property Header As String Implements Interfaces.IComboButtonViewModel.Header
            Get
                Return _header
            End Get
        End Property

        Public Overridable ReadOnly Property Command As IPermissionCommand
            Get
                Return _command
            End Get
        End Property

        Private ReadOnly Property HeldCommand As ICommand Implements Interfaces.IComboButtonViewModel.Command, ICommandHolder.Command
            Get
                Return Command
            End Get
        End Property

        ''' <summary>
        ''' Passed to the command and to every child entry.
        ''' </summary>
        Public Property CommandParameter As Object Implements Interfaces.IComboButtonViewModel.CommandParameter, ICommandHolder.CommandParameter
            Get
                Return _commandParameter
            End Get
            Set(value As Object)
                If SetProperty(_commandParameter, value, "CommandParameter") Then
                    For Each child In _children
                        If child IsNot Nothing Then child.CommandParameter = value
                    Next
                End If
            End Set
        End Property

        Public ReadOnly Property Children As IBindableCollection(Of IContextMenuItem) Implements Interfaces.IComboButtonViewModel.Children
            Get
                Return _children
            End Get
        End Property

        Public ReadOnly Property IconProviderGuid As Guid Implements Interfaces.IComboButtonViewModel.IconProviderGuid
        Public ReadOnly Property IconValue As Integer Implements Interfaces.IComboButtonViewModel.IconValue

        Public Overridable ReadOnly Property VisibleStateWithNoChildren As Interfaces.IComboButtonViewModel.VisibleState
            Get
                Return Interfaces.IComboButtonViewModel.VisibleState.Hidden
            End Get
        End Property

        Public ReadOnly Property State As Interfaces.IComboButtonViewModel.VisibleState Implements Interfaces.IComboButtonViewModel.State
            Get
                If Command Is Nothing AndAlso _children.Count = 0 Then Return VisibleStateWithNoChildren
                Return Interfaces.IComboButtonViewModel.VisibleState.Normal
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A drop-down header button of a grid: its own command opens the drop-down, and only while
    ''' CommandCanExecute allows (with requiresSelection, only while rows are selected).
    ''' </summary>
    Public Class GridControlComboButtonViewModel
        Inherits ComboButtonViewModel

        Private ReadOnly _requiresSelection As Boolean
        Private ReadOnly _openCommand As RelayCommand
        Private _isOpen As Boolean

        Public Sub New(children As IEnumerable(Of IContextMenuItem), header As String, iconProviderGuid As Guid, Optional iconValue As Integer = 0, Optional requiresSelection As Boolean = True)
            MyBase.New(children, header, iconProviderGuid, iconValue)
            _requiresSelection = requiresSelection
            _openCommand = New RelayCommand(Sub(p) IsOpen = Not IsOpen, AddressOf CommandCanExecute)
        End Sub

        Public Overrides ReadOnly Property Command As IPermissionCommand
            Get
                Return _openCommand
            End Get
        End Property

        Public Property IsOpen As Boolean
            Get
                Return _isOpen
            End Get
            Set(value As Boolean)
                SetProperty(_isOpen, value, "IsOpen")
            End Set
        End Property

        Protected Overridable Function CommandCanExecute(param As Object) As Boolean
            If Children.Count = 0 Then Return False
            If Not _requiresSelection Then Return True
            Dim selection = TryCast(CommandParameter, IEnumerable)
            Return selection IsNot Nothing AndAlso selection.GetEnumerator().MoveNext()
        End Function
    End Class
End Namespace
