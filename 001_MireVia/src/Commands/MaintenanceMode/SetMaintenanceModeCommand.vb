' Sets maintenance mode on the computers behind an id, a list of ids, computer models, a client, a
' location, a group or a TargetedObject. CanExecute applies the same client and group access
' checks as ClearMaintenanceModeCommand, except that location targets resolve through
' GetClientIdFromLocation. Execute first turns the parameter into computer ids, then shows the
' SetMaintenanceModeViewModel modal. Unless the modal is cancelled, it sends the chosen schedule
' for each id to the messaging endpoint. TargetedObject runs are audited, and when the chosen
' start is already past, the affected computers are reloaded and published as modified.
Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.Linq
Imports EvvaLin.Interfaces
Imports EvvaLin.Models
Imports IxbeDor.Classes
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.Commands.MessagingServiceEnpoints
Imports MireVia.ControlCenter.ViewModels.Modals
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Interfaces

Namespace Commands.MaintenanceMode
Public Class SetMaintenanceModeCommand
    Inherits CommandBase

#Region "Initialization and Properties"
    Private ReadOnly Property MessageService As IMessagingService
        Get
            Return _messagingService
        End Get
    End Property

    ''' <summary>
    ''' A window service can be passed in, and otherwise a new WindowService is created. The view
    ''' model to view registration happens here so that ShowModal in Execute can resolve
    ''' SetMaintenanceModeView.
    ''' </summary>
    Public Sub New(dal As IControlCenterDAL, Optional windowService As IWindowService = Nothing)
        _messagingService = MessagingService.MessagingService.Instance
        _dal = dal

        If windowService Is Nothing Then
            _windowService = New IxbeDor.Services.WindowService.WindowService()
        Else
            _windowService = windowService
        End If

        _windowService.RegisterType(Of SetMaintenanceModeViewModel, ControlCenter.Views.Modals.SetMaintenanceModeView)()

    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Set Maintenance Mode"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.SetMaintenanceModeCommandGuid
        End Get
    End Property
    
#End Region


#Region "CanExecute Methods"

    ''' <summary>
    ''' Uses the same type dispatch as the clear command, so any unmatched type, including Nothing,
    ''' returns False.
    ''' </summary>
    Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
        If TypeOf parameter Is TargetedObject Then
            Return CanExecuteOnTargetedObject(TryCast(parameter, TargetedObject))
        ElseIf TypeOf parameter Is IEnumerable(Of TargetedObject) Then
            ' All targets must pass, and an empty list returns True.
            For Each target In TryCast(parameter, IEnumerable(Of TargetedObject))
                If Not CanExecuteOnTargetedObject(target) Then Return False
            Next
            Return True

        ElseIf TypeOf parameter Is Integer Then
            Dim computerId = DirectCast(parameter, Integer)
            Dim clientId = getClientID(computerId)
            If clientId = 0 Then Return False
            Return g_Permissions.ClientAccess(, clientId)

        ElseIf TypeOf parameter Is EvvaLin.Models.Computer
            Dim computerModel = TryCast(parameter, EvvaLin.Models.Computer)
            ' The computer id and the client id are held as values that must pass the
            ' positive-integer check before conversion, so a failed check denies execution instead
            ' of throwing.
            If Not CommandHelpers.IsModelIdValidPositiveInteger(computerModel.Id, CommandName) OrElse Not CommandHelpers.IsModelIdValidPositiveInteger(computerModel.Client.Id, CommandName) Then Return False
            Return g_Permissions.ClientAccess(, Convert.ToInt32(computerModel.Client.Id))

        ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer)
            For Each computerModel In TryCast(parameter, IEnumerable(Of EvvaLin.Models.Computer))
                If Not CommandHelpers.IsModelIdValidPositiveInteger(computerModel.Id, CommandName) OrElse Not CommandHelpers.IsModelIdValidPositiveInteger(computerModel.Client.Id, CommandName) Then Return False
                If Not g_Permissions.ClientAccess(, Convert.ToInt32(computerModel.Client.Id)) Then Return False
            Next
            Return True

        ElseIf TypeOf parameter Is EvvaLin.Models.Client
            Dim clientModel = CType(parameter, EvvaLin.Models.Client)
            If Not CommandHelpers.IsModelIdValidPositiveInteger(clientModel.Id, CommandName) Then Return False
            Return g_Permissions.ClientAccess(, Convert.ToInt32(clientModel.Id))

        ElseIf TypeOf parameter Is EvvaLin.Models.Location
            Dim locationModel = CType(parameter, EvvaLin.Models.Location)
            If Not CommandHelpers.IsModelIdValidPositiveInteger(locationModel.Id, CommandName) OrElse Not CommandHelpers.IsModelIdValidPositiveInteger(locationModel.Client.Id, CommandName) Then Return False
            Return g_Permissions.ClientAccess(, Convert.ToInt32(locationModel.Client.Id))

        ElseIf TypeOf parameter Is Group
            Dim groupModel = CType(parameter, Group)
            If Not CommandHelpers.IsModelIdValidPositiveInteger(groupModel.Id, CommandName) Then Return False
            Return g_Permissions.GroupAccess(, Convert.ToInt32(groupModel.Id))
        End If

        Return False
    End Function

    ''' <summary>
    ''' Calls ClientAccess once per distinct client. For example, computers resolving to clients 2,
    ''' 2 and 3 check only 2 and 3. A client id of 0 fails the whole set.
    ''' </summary>
    Private Function CheckEditConfigPermissionOnComputers(computerIds As IEnumerable(Of Integer)) As Boolean
        Dim checkedClients = New List(Of Integer)

        For Each id In computerIds
            Dim clientId = getClientID(id)
            If clientId = 0 Then Return False

            If checkedClients.Contains(clientId) Then Continue For

            If Not g_Permissions.ClientAccess(, clientId) Then Return False

            checkedClients.Add(clientId)
        Next

        Return True
    End Function

#End Region

#Region "Execute Method"
    ''' <summary>
    ''' Ids are gathered before the modal opens, so an unsupported parameter or an unknown
    ''' TargetType exits silently, with no dialog and no log entry.
    ''' </summary>
    Public Overrides Sub Execute(parameter As Object)
        Dim computerIds As New List(Of Integer)
        ' Stays Nothing except on the TargetedObject path, and that later decides whether an audit
        ' entry is written.
        Dim target As TargetedObject = Nothing

        If TypeOf parameter Is TargetedObject Then
            target = TryCast(parameter, TargetedObject)
            Select Case target.TargetType
                Case ManagedType.Computer
                    computerIds.Add(Convert.ToInt32(target.TargetId))
                Case ManagedType.Client
                    computerIds = _dal.GetAllComputerIdsForClientId(Convert.ToInt32(target.TargetId))
                Case ManagedType.Location
                    computerIds = _dal.GetAllComputerIdsForLocationId(Convert.ToInt32(target.TargetId))
                Case ManagedType.Group
                    computerIds = _dal.GetAllComputerIdsForGroupId(Convert.ToInt32(target.TargetId))
                Case Else
                    Exit Sub
            End Select
        ElseIf TypeOf parameter Is IEnumerable(Of Integer) Then
            computerIds = DirectCast(parameter, IEnumerable(Of Integer)).ToList()
        ElseIf TypeOf parameter Is Integer Then
            computerIds.Add(DirectCast(parameter, Integer))
        ElseIf TypeOf parameter Is EvvaLin.Models.Computer Then
            computerIds.Add(Convert.ToInt32(DirectCast(parameter, EvvaLin.Models.Computer).Id))
        ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
            ' Drops repeated ids, so models with ids 4, 4 and 9 yield [4, 9]. The other paths pass
            ' their ids on as they come.
            For Each computerModel In DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer))
                If Not computerIds.Contains(Convert.ToInt32(computerModel.Id)) Then
                    computerIds.Add(Convert.ToInt32(computerModel.Id))
                End If
            Next
        ElseIf TypeOf parameter Is EvvaLin.Models.Client
            computerIds = _dal.GetAllComputerIdsForClientId(Convert.ToInt32(DirectCast(parameter, EvvaLin.Models.Client).Id))
        ElseIf TypeOf parameter Is EvvaLin.Models.Location
            computerIds = _dal.GetAllComputerIdsForLocationId(Convert.ToInt32(DirectCast(parameter, EvvaLin.Models.Location).Id))
        ElseIf TypeOf parameter Is Group
            computerIds = _dal.GetAllComputerIdsForGroupId(Convert.ToInt32(DirectCast(parameter, Group).Id))
        Else
            Exit Sub
        End If

        ' The modal is created for the current user's id, and the same id is sent with each
        ' request.
        Dim viewModel = New SetMaintenanceModeViewModel(g_Permissions.User.UserID)
        Dim answer = _windowService.ShowModal(viewModel, "Set Maintenance Mode",
                                                    IxbeDor.Services.WindowService.Enums.DialogButtons.OKCancel, False)

        ' Only Cancel stops the run. An empty id list still shows the modal and then sends
        ' nothing.
        If answer = IxbeDor.Services.WindowService.Enums.DialogResult.Cancel Then Exit Sub

        ' Every computer receives the same ignored type, start date, duration, user, comments and
        ' trailing 0 argument.
        For Each computerId In computerIds
            MessagingServiceEndpoints.SetMaintenanceMode(computerId, viewModel.IgnoredType, viewModel.StartDate, viewModel.Duration, g_Permissions.User.UserID, viewModel.Comments, 0)
        Next

        ' Writes one audit entry for the whole target rather than one per computer. Enum.GetName
        ' builds text such as "Set Maintenance Mode For Client".
        If target IsNot Nothing Then
            _dal.AuditAction($"Set Maintenance Mode For {[Enum].GetName(GetType(ManagedType), target.TargetType)}", 108, Convert.ToInt32(target.TargetId), "")
        End If

        ' Publishes only when the start is strictly before Now. A start a few minutes in the past
        ' means maintenance is already in effect, while a future start publishes nothing yet. The
        ' computers are reloaded from the data access layer, with their ids passed as strings.
        If viewModel.StartDate < Now Then
            Try
                For Each model In _dal.GetComputersByIds(computerIds.Select(Function(converter) converter.ToString()))
                    Dim message As New ObjectModifiedEventMessage(Of EvvaLin.Models.Computer)(model, Nothing)
                    MessagingService.MessagingService.Instance.Publish(message)
                Next
            Catch ex As Exception
                ' One failing listener or lookup stops publication for the remaining computers,
                ' and only the exception message is logged.
                modUtil.LogEvent("Listener of Computer Modified Event Message published from Set Maintenance Mode Command encountered an unhandled error. Message: " & ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' TargetId must be a boxed Integer. A location passes only when GetClientIdFromLocation
    ''' returns a client id of 1 or more that the user may access.
    ''' </summary>
    Private Function CanExecuteOnTargetedObject(targetObject As TargetedObject) As Boolean
        If TypeOf targetObject.TargetId IsNot Integer Then Return False

        Select Case targetObject.TargetType
            Case ManagedType.Client
                Return g_Permissions.ClientAccess(, DirectCast(targetObject.TargetId, Integer))

            Case ManagedType.Computer
                Dim clientId = getClientID(DirectCast(targetObject.TargetId, Integer))
                If clientId < 1 Then Return False
                Return g_Permissions.ClientAccess(, clientId)

            Case ManagedType.Location
                Dim clientId = GetClientIdFromLocation(Convert.ToInt32(targetObject.TargetId))
                If clientId < 1 Then Return False
                Return g_Permissions.ClientAccess(, clientId)

            Case ManagedType.Group
                Return g_Permissions.GroupAccess(, DirectCast(targetObject.TargetId, Integer))
        End Select

        Return False
    End Function
#End Region

End Class
End Namespace
