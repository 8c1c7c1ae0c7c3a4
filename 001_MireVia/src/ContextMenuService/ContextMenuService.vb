Imports EvvaLin.Interfaces
Imports EvvaLin.Models
Imports IxbeDor.Integrations.Interfaces
Imports MireVia.ContextMenuService.Interfaces
Imports MireVia.ContextMenuService.Services

Namespace ContextMenuService
    ''' <summary>
    ''' Routes each target type to its own per-type service. All of these are created once in the
    ''' constructor, and the DAL is passed only to the services whose constructors take one.
    ''' </summary>
    Public Class ContextMenuService
        ''' <summary>
        ''' Read only in the constructor, where it is handed to six of the twelve services; no check
        ''' for Nothing is made, so a missing DAL reaches those services unchanged.
        ''' </summary>
        Private _dal As IControlCenterDAL
        ''' <summary>
        ''' One field per target type, each set once in the constructor and reused by every later
        ''' call, so any state a service keeps lives as long as this object.
        ''' </summary>
        Private _clientContextMenuService As IContextMenuService
        Private _computerContextMenuService As IContextMenuService
        Private _dataviewContextMenuService As IContextMenuService
        Private _groupContextMenuService As IContextMenuService
        Private _locationContextMenuService As IContextMenuService
        Private _networkDeviceContextMenuService As IContextMenuService
        Private _scriptContextMenuService As IContextMenuService
        Private _scriptFolderContextMenuService As IContextMenuService
        Private _searchContextMenuService As IContextMenuService
        Private _searchFolderContextMenuService As IContextMenuService
        Private _userContextMenuService As IContextMenuService
        Private _userFolderContextMenuService As IContextMenuService
        ''' <summary>
        ''' Resolved once, from the shared LocalizationService instance, when this object is
        ''' created.
        ''' </summary>
        Private _localizationService As EvvaLin.Interfaces.Localization.ILocalizationService = MireVia.Localization.LocalizationService.Instance

        ''' <summary>
        ''' Builds all twelve services up front, including those for targets a caller may never ask
        ''' for; the client, computer, group, location, network device and search services receive
        ''' the DAL, and the other six are built without arguments.
        ''' </summary>
        Public Sub New(dal As IControlCenterDAL)
            _dal = dal
            _clientContextMenuService = New ClientContextMenuService(_dal)
            _computerContextMenuService = New ComputerContextMenuService(_dal)
            _dataviewContextMenuService = New DataviewsContextMenuService
            _groupContextMenuService = New GroupContextMenuService(_dal)
            _locationContextMenuService = New LocationContextMenuService(_dal)
            _networkDeviceContextMenuService = New NetworkDeviceContextMenuService(_dal)
            _scriptContextMenuService = New ScriptContextMenuService
            _scriptFolderContextMenuService = New ScriptFolderContextMenuService
            _searchContextMenuService = New SearchContextMenuService(_dal)
            _searchFolderContextMenuService = New SearchFolderContextMenuService
            _userContextMenuService = New UserContextMenuService
            _userFolderContextMenuService = New UserFolderContextMenuService
        End Sub

        Private ReadOnly Property LocalizationService() As EvvaLin.Interfaces.Localization.ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        ''' <summary>
        ''' The id, 0 when omitted, is passed unchanged to the chosen service; how 0 is read is up
        ''' to that service. Type values not listed throw InvalidProgramException.
        ''' </summary>
        Public Function BuildContextMenuTreeForTarget(Target As IContextMenuItem.Type, Optional id As Integer = 0) As List(Of IxbeDor.Interfaces.IContextMenuItem)
            ' Each listed target maps to exactly one service, and the id goes through untouched;
            ' for example, Target Location with id 7 returns whatever the location service builds
            ' for 7, and a call with no id sends 0.
            Select Case Target
                Case IContextMenuItem.Type.Client
                    Return _clientContextMenuService.BuildContextMenuItems(id)
                Case IContextMenuItem.Type.Computer
                    Return _computerContextMenuService.BuildContextMenuItems(id)
                Case IContextMenuItem.Type.Dataview
                    Return _dataviewContextMenuService.BuildContextMenuItems(id)
                Case IContextMenuItem.Type.Group
                    Return _groupContextMenuService.BuildContextMenuItems(id)
                Case IContextMenuItem.Type.Location
                    Return _locationContextMenuService.BuildContextMenuItems(id)
                Case IContextMenuItem.Type.NetworkDevice
                    Return _networkDeviceContextMenuService.BuildContextMenuItems(id)
                Case IContextMenuItem.Type.Script
                    ' Script and ScriptFolder throw NotImplementedException in this overload,
                    ' while the model overload does route them to their services, so callers for
                    ' these two targets have to pass a model.
                    Throw New NotImplementedException("Script target.")
                Case IContextMenuItem.Type.ScriptFolder
                    Throw New NotImplementedException("Script Folder target.")
                Case IContextMenuItem.Type.Search
                    Return _searchContextMenuService.BuildContextMenuItems(id)
                Case IContextMenuItem.Type.SearchFolder
                    Return _searchFolderContextMenuService.BuildContextMenuItems(id)
                Case IContextMenuItem.Type.User
                    Return _userContextMenuService.BuildContextMenuItems(id)
                Case IContextMenuItem.Type.UserFolder
                    Return _userFolderContextMenuService.BuildContextMenuItems(id)
                Case Else
                    ' Reached by an enum value that matches no listed member, for instance one
                    ' converted from an integer outside the defined set.
                    Throw New InvalidProgramException("Unknown Target in ContextMenuService.")
            End Select
        End Function

        ''' <summary>
        ''' Some targets pass the model through as is, while others narrow it with TryCast. A model
        ''' of the wrong type for those targets reaches the service as Nothing instead of throwing
        ''' here. Unlisted type values throw InvalidProgramException.
        ''' </summary>
        Public Function BuildContextMenuTreeForTarget(Target As IContextMenuItem.Type, model As Object) As List(Of IxbeDor.Interfaces.IContextMenuItem)
            ' VB picks this overload when the second argument's static type is not Integer;
            ' passing a literal 5 selects the id overload, while the same 5 held in an Object
            ' variable lands here and, for Client, is narrowed to Nothing.
            Select Case Target
                Case IContextMenuItem.Type.Client
                    ' Five targets (Client, Group, Location, ScriptFolder, UserFolder) narrow with
                    ' TryCast; the other seven hand the Object on unchanged, leaving any type
                    ' check to their service.
                    Return _clientContextMenuService.BuildContextMenuItems(TryCast(model, Client))
                Case IContextMenuItem.Type.Computer
                    Return _computerContextMenuService.BuildContextMenuItems(model)
                Case IContextMenuItem.Type.Dataview
                    Return _dataviewContextMenuService.BuildContextMenuItems(model)
                Case IContextMenuItem.Type.Group
                    Return _groupContextMenuService.BuildContextMenuItems(TryCast(model, EvvaLin.Models.Group))
                Case IContextMenuItem.Type.Location
                    Return _locationContextMenuService.BuildContextMenuItems(TryCast(model, Location))
                Case IContextMenuItem.Type.NetworkDevice
                    Return _networkDeviceContextMenuService.BuildContextMenuItems(model)
                Case IContextMenuItem.Type.Script
                    ' Passed through as Object; within this class, this is the only route by which
                    ' a Script target produces items.
                    Return _scriptContextMenuService.BuildContextMenuItems(model)
                Case IContextMenuItem.Type.ScriptFolder
                    Return _scriptFolderContextMenuService.BuildContextMenuItems(TryCast(model, ScriptFolder))
                Case IContextMenuItem.Type.Search
                    Return _searchContextMenuService.BuildContextMenuItems(model)
                Case IContextMenuItem.Type.SearchFolder
                    Return _searchFolderContextMenuService.BuildContextMenuItems(model)
                Case IContextMenuItem.Type.User
                    Return _userContextMenuService.BuildContextMenuItems(model)
                Case IContextMenuItem.Type.UserFolder
                    ' A model that is a UserFolder goes through typed; anything else, including
                    ' Nothing, arrives at the user folder service as Nothing.
                    Return _userFolderContextMenuService.BuildContextMenuItems(TryCast(model, UserFolder))
                Case Else
                    ' Same guard as the id overload, so both entry points reject the same unlisted
                    ' values with the same exception type.
                    Throw New InvalidProgramException("Unknown Target in ContextMenuService.")
            End Select
        End Function

    End Class
End Namespace
