' A view model for one workspace. Its name, GUID, icon, command, category and default flag are
' fixed at construction, while IsActive and IsEnabled change through SetProperty. MenuItems and
' TileGuids are live collections that other code fills after construction. Disposal releases what
' the workspace holds: it empties TileGuids, disposes the command when it is a RelayCommand, and
' disposes and removes each menu item.
Imports System.Windows
Imports MireVia.ComputerScreen.Interfaces
Imports IxbeDor
Imports IxbeDor.Classes

Namespace ComputerScreen.Classes
    Public Class Workspace
        Inherits ViewModelBase
        Implements IWorkspace
        Private _name As String
        Private _guid As Guid
        Private _menuItems As ObjectModel.ObservableCollection(Of WorkspaceMenuItem) = New ObjectModel.ObservableCollection(Of WorkspaceMenuItem)
        Private _icon As IxbeDor.Classes.Constants.Icons
        Private _isActive As Boolean
        ''' <summary>
        ''' Workspaces start enabled; IsActive starts False.
        ''' </summary>
        Private _isEnabled As Boolean = True
        Private _command As Input.ICommand
        Private _tileGuids As New List(Of Guid)
        Private _isDefault As Boolean
        Private _category As IxbeDor.Classes.Constants.DataTileCategory

        ''' <summary>
        ''' The command is kept by reference and disposed with the workspace if it is a
        ''' RelayCommand, so it should not be shared with objects that outlive this workspace.
        ''' </summary>
        Public Sub New(name As String, guid As Guid, icon As IxbeDor.Classes.Constants.Icons, command As Input.ICommand, category As IxbeDor.Classes.Constants.DataTileCategory, Optional isDefault As Boolean = False)
            _name = name
            _guid = guid
            _icon = icon
            _command = command
            _isDefault = isDefault
            _category = category
        End Sub

        Public ReadOnly Property Name As String Implements IWorkspace.Name
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property Guid As Guid Implements IWorkspace.Guid
            Get
                Return _guid
            End Get
        End Property

        Public ReadOnly Property MenuItems As ObjectModel.ObservableCollection(Of WorkspaceMenuItem) Implements IWorkspace.MenuItems
            Get
                Return _menuItems
            End Get
        End Property

        Public ReadOnly Property Icon As IxbeDor.Classes.Constants.Icons Implements IWorkspace.Icon
            Get
                Return _icon
            End Get
        End Property

        Public Property IsActive As Boolean Implements IWorkspace.IsActive
            Get
                Return _isActive
            End Get
            Set(value As Boolean)
                ' SetProperty from ViewModelBase takes the field by reference and the property
                ' name as text. The string must be kept in step with the property if the property
                ' is renamed.
                SetProperty(_isActive, value, "IsActive")
            End Set
        End Property

        Public Property IsEnabled As Boolean Implements IWorkspace.IsEnabled
            Get
                Return _isEnabled
            End Get
            Set(value As Boolean)
                SetProperty(_isEnabled, value, "IsEnabled")
            End Set
        End Property

        Public ReadOnly Property Command As Input.ICommand Implements IWorkspace.Command
            Get
                Return _command
            End Get
        End Property

        ''' <summary>
        ''' Returns the internal list itself, typed as IList, so anything a caller adds or removes
        ''' changes this workspace directly.
        ''' </summary>
        Public ReadOnly Property TileGuids As IList(Of Guid) Implements IWorkspace.TileGuids
            Get
                Return _tileGuids
            End Get
        End Property

        Public ReadOnly Property IsDefault As Boolean Implements IWorkspace.IsDefault
            Get
                Return _isDefault
            End Get
        End Property

        ''' <summary>
        ''' Category is not part of IWorkspace, so code that holds only the interface cannot read
        ''' it.
        ''' </summary>
        Public ReadOnly Property Category As IxbeDor.Classes.Constants.DataTileCategory
            Get
                Return _category
            End Get
        End Property

        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    Me.TileGuids.Clear()
                    If TypeOf Command Is IxbeDor.RelayCommand Then _
                        DirectCast(Command, IxbeDor.RelayCommand).Dispose()

                    ' Each menu item is disposed during the loop, and the collection is cleared
                    ' only afterwards, because changing an ObservableCollection while For Each
                    ' walks it throws InvalidOperationException.
                    For Each menuItem As WorkspaceMenuItem In MenuItems
                        menuItem.Dispose()
                    Next
                    MenuItems.Clear()
                End If
            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IWorkspace.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class
End Namespace
