Imports System.Windows.Input
Imports IxbeDor.Interfaces

Namespace Classes
    ''' <summary>
    ''' A context menu entry. Nested entries added to Children get this entry as their Parent.
    ''' </summary>
    Public Class ContextMenuItem
        Inherits ViewModelBase
        Implements IContextMenuItem, IDisposable, Controls.ComboButton.Classes.ICommandHolder

        Private _header As String
        Private _command As ICommand
        Private _commandParameter As Object
        Private _parent As IContextMenuItem
        Private _isChecked As Boolean
        Private ReadOnly _selectionMode As IContextMenuItem.SubItemSelectionMode
        Private ReadOnly _children As BindableCollection(Of IContextMenuItem)

        Public Sub New()
            Me.New(Nothing, Nothing, Nothing)
        End Sub

        ''' <summary>
        ''' Without a command the entry is a parent whose Children hold the commands.
        ''' </summary>
        Public Sub New(header As String, Optional command As ICommand = Nothing, Optional commandParameter As Object = Nothing,
                       Optional isChecked As Boolean = False,
                       Optional selectionMode As IContextMenuItem.SubItemSelectionMode = IContextMenuItem.SubItemSelectionMode.None)
            _header = header
            _command = command
            _commandParameter = commandParameter
            _isChecked = isChecked
            _selectionMode = selectionMode
            _children = New BindableCollection(Of IContextMenuItem)(AddressOf AdoptChild)
        End Sub

        Public Property Header As String Implements INamedItem.Header
            Get
                Return _header
            End Get
            Set(value As String)
                SetProperty(_header, value, "Header")
            End Set
        End Property

        Public Property Command As ICommand Implements IContextMenuItem.Command, Controls.ComboButton.Classes.ICommandHolder.Command
            Get
                Return _command
            End Get
            Set(value As ICommand)
                SetProperty(_command, value, "Command")
            End Set
        End Property

        Public Property CommandParameter As Object Implements IContextMenuItem.CommandParameter, Controls.ComboButton.Classes.ICommandHolder.CommandParameter
            Get
                Return _commandParameter
            End Get
            Set(value As Object)
                SetProperty(_commandParameter, value, "CommandParameter")
            End Set
        End Property

        Public Property Parent As IContextMenuItem Implements IContextMenuItem.Parent
            Get
                Return _parent
            End Get
            Set(value As IContextMenuItem)
                SetProperty(_parent, value, "Parent")
            End Set
        End Property

        Public Property IsChecked As Boolean
            Get
                Return _isChecked
            End Get
            Set(value As Boolean)
                SetProperty(_isChecked, value, "IsChecked")
            End Set
        End Property

        Public ReadOnly Property SelectionMode As IContextMenuItem.SubItemSelectionMode
            Get
                Return _selectionMode
            End Get
        End Property

        Public ReadOnly Property Type As System.Type Implements IContextMenuItem.Type
            Get
                Return Me.GetType()
            End Get
        End Property

        Public ReadOnly Property Children As IBindableCollection(Of IContextMenuItem) Implements IParent(Of IContextMenuItem).Children
            Get
                Return _children
            End Get
        End Property

        ''' <summary>
        ''' Every entry added to Children, also silently or in a batch, gets this entry as Parent.
        ''' </summary>
        Private Sub AdoptChild(child As IContextMenuItem)
            If child IsNot Nothing Then child.Parent = Me
        End Sub

        Public Overrides Function ToString() As String
            Return If(_header, String.Empty)
        End Function

        ''' <summary>
        ''' Drops the command and the nested entries (disposing those that can be), so a menu that
        ''' is closed holds no view model alive.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If _disposed Then Return
            If disposing Then
                For Each child In _children.OfType(Of IDisposable)().ToList()
                    child.Dispose()
                Next
                _children.Clear()
                _command = Nothing
                _commandParameter = Nothing
                _parent = Nothing
            End If
            _disposed = True
        End Sub
        Private _disposed As Boolean

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
        End Sub
    End Class

    ''' <summary>
    ''' Marks an entry drawn as a separator line.
    ''' </summary>
    Public Interface IContextMenuSeparator
        Inherits IContextMenuItem
    End Interface

    ''' <summary>
    ''' Marks an entry drawn as a caption that runs nothing.
    ''' </summary>
    Public Interface IContextMenuHeader
        Inherits IContextMenuItem
    End Interface

    ''' <summary>
    ''' A separator line between groups of entries.
    ''' </summary>
    Public Class ContextMenuSeparator
        Inherits ContextMenuItem
        Implements IContextMenuSeparator
    End Class
End Namespace
