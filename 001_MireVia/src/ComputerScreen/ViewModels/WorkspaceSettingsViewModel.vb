' Editable settings for one workspace: its GUID, name, default flag, icon, global flag and the
' GUIDs of the data tiles it contains. Name, default flag and icon are assigned through
' SetProperty. The GUID and global flag are auto-properties. The tile GUIDs live in a collection
' that is created in the parameterless constructor and filled by copying in the full constructor.
Imports System.Collections.ObjectModel
Imports IxbeDor
Imports IxbeDor.Classes

Namespace ComputerScreen.ViewModels
  Public Class WorkspaceSettingsViewModel
    Inherits ViewModelBase

    Public Property WorkspaceGUID As Guid

    Public Property WorkspaceName As String
      Get
        Return _workspaceName
      End Get
      Set(value As String)
        SetProperty(_workspaceName, value, "WorkspaceName")
      End Set
    End Property

    Public Property IsDefault As Boolean
      Get
        Return _isDefault
      End Get
      Set(value As Boolean)
        SetProperty(_isDefault, value, "IsDefault")
      End Set
    End Property

    ''' <summary>
    ''' Read-only, so callers change the contents but cannot replace the collection itself.
    ''' </summary>
    Public ReadOnly Property DataTileGUIDS As ObservableCollection(Of Guid)
      Get
        Return _dataTileGuids
      End Get
    End Property

    Public Property Icon As Constants.Icons
      Get
        Return _icon
      End Get
      Set(value As Constants.Icons)
        SetProperty(_icon, value, "Icon")
      End Set
    End Property

    Public Property IsGlobal As Boolean

#Region "Constructors"

    Public Sub New()
      _dataTileGuids = New ObservableCollection(Of Guid)
    End Sub

    Public Sub New(workspaceGuid As Guid, workspaceName As String, dataTileGuids As IList(Of Guid), icon As Constants.Icons, isDefault As Boolean, isGlobal As Boolean)
      ' Chaining to the parameterless constructor first creates the collection the loop below
      ' fills.
      Me.New()

      Me.WorkspaceGUID = workspaceGuid
      Me.WorkspaceName = workspaceName
      Me.Icon = icon
      Me.IsDefault = isDefault
      Me.IsGlobal = isGlobal

      ' A Nothing list leaves the collection empty.
      If dataTileGuids IsNot Nothing Then
        ' Elements are copied one by one, so later changes to the caller's list do not reach this
        ' collection. Duplicates are kept: a list of A, A yields two entries.
        For Each dtg As Guid In dataTileGuids
          Me._dataTileGuids.Add(dtg)
        Next
      End If
    End Sub

#End Region

#Region "Backing Fields"

    Private _workspaceName As String
    Private _isDefault As Boolean
    Private _dataTileGuids As ObservableCollection(Of Guid)
    Private _icon As Constants.Icons

#End Region
  End Class
End Namespace
