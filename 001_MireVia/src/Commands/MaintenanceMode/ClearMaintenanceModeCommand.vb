' Clears maintenance mode on computers identified by a single id, a list of ids, computer models,
' a client, a location, a group or a TargetedObject. CanExecute checks that each target resolves
' to a client or group the current user may access. Execute asks for confirmation, expands the
' target into computer ids through the data access layer and clears each one. Computers are first
' sent to the messaging endpoint and then announced with an ObjectModifiedEventMessage, so
' listeners see maintenance mode as off.
Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.Linq
Imports EvvaLin.Interfaces
Imports EvvaLin.Models
Imports IxbeDor.Classes
Imports MireVia.Commands.MessagingServiceEnpoints
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Interfaces

Namespace Commands.MaintenanceMode
Public Class ClearMaintenanceModeCommand
    Inherits CommandBase


#Region "Initialization and Properties"


    Private ReadOnly Property MessageService As IMessagingService
        Get
            Return _messagingService
        End Get
    End Property

    ''' <summary>
    ''' Takes the shared messaging service instance. The data access layer is what Execute later
    ''' uses to expand a client, location or group into its computer ids.
    ''' </summary>
    Public Sub New(dal As IControlCenterDAL)
        _messagingService = MessagingService.MessagingService.Instance
        _dal = dal
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Clear Maintenance Mode"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.ClearMaintenanceModeCommandGuid
        End Get
    End Property

#End Region


#Region "CanExecute Methods"

    ''' <summary>
    ''' Tests the runtime type in a fixed order, with TargetedObject checked before the enumerable
    ''' forms. Any other type, including Nothing, matches no branch and yields False.
    ''' </summary>
    Public Overrides Function CanExecute(parameter As Object) As Boolean
        If TypeOf parameter Is TargetedObject Then
            Return CanExecuteOnTargetedObject(TryCast(parameter, TargetedObject))
        ElseIf TypeOf parameter Is IEnumerable(Of TargetedObject) Then
            ' Every target in the list must pass. An empty list never enters the loop and returns
            ' True.
            For Each target In TryCast(parameter, IEnumerable(Of TargetedObject))
                If Not CanExecuteOnTargetedObject(target) Then Return False
            Next
            Return True

        ElseIf TypeOf parameter Is Integer Then
            Dim computerId = DirectCast(parameter, Integer)
            ' A client id of 0 from getClientID is treated as an unresolved computer and denies
            ' execution.
            Dim clientId = getClientID(computerId)
            If clientId = 0 Then Return False
            Return g_Permissions.ClientAccess(, clientId)

        ElseIf TypeOf parameter Is EvvaLin.Models.Computer
            Dim computerModel = TryCast(parameter, EvvaLin.Models.Computer)
            ' Both the computer id and its client id must pass the positive-integer check before
            ' the client id goes through Convert.ToInt32. If the check fails, execution is denied
            ' rather than the conversion throwing.
            If Not CommandHelpers.IsModelIdValidPositiveInteger(computerModel.Id, CommandName) OrElse Not CommandHelpers.IsModelIdValidPositiveInteger(computerModel.Client.Id, CommandName) Then Return False
            Return g_Permissions.ClientAccess(, Convert.ToInt32(computerModel.Client.Id))

        ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer)
            For Each computerModel In TryCast(parameter, IEnumerable(Of EvvaLin.Models.Computer))
                ' Each computer is validated and permission-checked in turn, and the first failure
                ' stops the loop. Computers that share a client repeat the ClientAccess call.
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
            ' A location is authorised through its owning client, so both ids must be valid.
            If Not CommandHelpers.IsModelIdValidPositiveInteger(locationModel.Id, CommandName) OrElse Not CommandHelpers.IsModelIdValidPositiveInteger(locationModel.Client.Id, CommandName) Then Return False
            Return g_Permissions.ClientAccess(, Convert.ToInt32(locationModel.Client.Id))

        ElseIf TypeOf parameter Is Group
            Dim groupModel = CType(parameter, Group)
            If Not CommandHelpers.IsModelIdValidPositiveInteger(groupModel.Id, CommandName) Then Return False
            ' Groups use GroupAccess on the group id itself rather than any client access.
            Return g_Permissions.GroupAccess(, Convert.ToInt32(groupModel.Id))
        End If

        Return False
    End Function

   
    ''' <summary>
    ''' Checks each distinct client once. For example, computers 5, 6 and 7 with clients 2, 2 and 3
    ''' call ClientAccess for clients 2 and 3 only. Any computer that resolves to client 0 fails the
    ''' whole set.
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

    Private Function CanExecuteOnTargetedObject(targetObject As TargetedObject) As Boolean
        ' TargetId must be a boxed Integer. A Long or the string "5" returns False before any
        ' lookup.
        If TypeOf targetObject.TargetId IsNot Integer Then Return False

        Select Case targetObject.TargetType
            Case ManagedType.Client
                Return g_Permissions.ClientAccess(, DirectCast(targetObject.TargetId, Integer))

            Case ManagedType.Computer
                Dim clientId = getClientID(DirectCast(targetObject.TargetId, Integer))
                ' Rejects 0 and negative client ids from the lookup.
                If clientId < 1 Then Return False
                Return g_Permissions.ClientAccess(, clientId)

            Case ManagedType.Location
                Dim locationId = DirectCast(targetObject.TargetId, Integer)
                ' A location missing from objCache.LocationClientID returns False, and AndAlso
                ' keeps the indexer from being read for that missing key.
                Return objCache.LocationClientID.ContainsKey(locationId) AndAlso g_Permissions.ClientAccess(, CInt(objCache.LocationClientID(locationId)))

            Case ManagedType.Group
                Return g_Permissions.GroupAccess(, DirectCast(targetObject.TargetId, Integer))
        End Select

        ' Any TargetType other than the four handled ones denies execution.
        Return False
    End Function
#End Region

#Region "Execute Method"

    ''' <summary>
    ''' The confirmation appears before the parameter is inspected, so even an unsupported parameter
    ''' is confirmed first and only then logged. Any dialog result other than No goes ahead.
    ''' </summary>
    Public Overrides Sub Execute(parameter As Object)
        _windowService = New IxbeDor.Services.WindowService.WindowService()
        Dim answer = _windowService.ShowDialog("Are you sure you want to clear all maintenance modes? Note: this will not effect future reoccurring maintenance modes.",
                                              "Clear All Maintenance Modes", IxbeDor.Services.WindowService.Enums.DialogButtons.YesNo)

        If answer = IxbeDor.Services.WindowService.Enums.DialogResult.No Then Return

        Dim computerIds = New List(Of Integer)

        ' A computer target adds its own id, while client, location and group targets replace the
        ' list with the ids from the data access layer. An unknown TargetType leaves without
        ' clearing anything or logging.
        If TypeOf parameter Is TargetedObject Then
            Dim targetObject = DirectCast(parameter, TargetedObject)
            Select Case targetObject.TargetType
                Case ManagedType.Computer
                    computerIds.Add(Convert.ToInt32(targetObject.TargetId))
                Case ManagedType.Client
                    computerIds = _dal.GetAllComputerIdsForClientId(Convert.ToInt32(targetObject.TargetId))
                Case ManagedType.Location
                    computerIds = _dal.GetAllComputerIdsForLocationId(Convert.ToInt32(targetObject.TargetId))
                Case ManagedType.Group
                    computerIds = _dal.GetAllComputerIdsForGroupId(Convert.ToInt32(targetObject.TargetId))
                Case Else
                    Exit Sub
            End Select

            ClearMaintenanceMode(computerIds)
            Return

        ElseIf TypeOf parameter Is Integer Then
            Dim computerId = DirectCast(parameter, Integer)
            ClearMaintenanceMode(computerId)
            Return


        ElseIf TypeOf parameter Is IEnumerable(Of Integer) Then
            ' Copies the ids into a list before clearing them one by one.
            computerIds = CType(parameter, IEnumerable(Of Integer)).ToList()
            ClearMaintenanceMode(computerIds)
            Return

        ElseIf TypeOf parameter Is EvvaLin.Models.Computer
            ' Wraps the single model in an array so the model overload handles it. That overload
            ' publishes this same instance after setting its flag.
            ClearMaintenanceMode({DirectCast(parameter, EvvaLin.Models.Computer)})
            Return

        ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer)
            ClearMaintenanceMode(CType(parameter, IEnumerable(Of EvvaLin.Models.Computer)).ToList())
            Return

        ElseIf TypeOf parameter Is EvvaLin.Models.Client
            ' Get all computers for client
            Dim clientModel = DirectCast(parameter, EvvaLin.Models.Client)

            ' Client, location and group models are expanded into ids and cleared one id at a
            ' time, like the id overload.
            For Each computerId In _dal.GetAllComputerIdsForClientId(Convert.ToInt32(clientModel.Id))
                ClearMaintenanceMode(computerId)
            Next
            Return

        ElseIf TypeOf parameter Is EvvaLin.Models.Location
            ' Get all computers for location
            Dim locationModel = DirectCast(parameter, EvvaLin.Models.Location)
            For Each computerId In _dal.GetAllComputerIdsForLocationId(Convert.ToInt32(locationModel.Id))
                ClearMaintenanceMode(computerId)
            Next
            Return

        ElseIf TypeOf parameter Is Group
            Dim groupModel = DirectCast(parameter, Group)
            For Each computerId In _dal.GetAllComputerIdsForGroupId(Convert.ToInt32(groupModel.Id))
                ClearMaintenanceMode(computerId)
            Next
            Return
        End If

        ' Reached only when no branch matched the parameter type.
        g_Logger.LogEvent("ClearMaintenanceMode command was given an invalid parameter datatype. Command Denied.", EventLogEntryType.Warning, 1, False)
    End Sub

    ''' <summary>
    ''' The endpoint call sits outside the Try, so its failure propagates to Execute and stops any
    ''' remaining ids. A publishing failure is only logged with the computer id. The published model
    ''' is built fresh and carries only Id and the cleared flag.
    ''' </summary>
    Private Sub ClearMaintenanceMode(computerId As Integer)
        MessagingServiceEndpoints.ClearMaintenanceMode(computerId)

        Try
            Dim computerModel = New EvvaLin.Models.Computer() With {.Id = computerId.ToString(), .IsMaintenanceModeEnabled = False}
            MessagingService.MessagingService.Instance.Publish(New ObjectModifiedEventMessage(Of EvvaLin.Models.Computer)(computerModel, Nothing))
        Catch ex As Exception
            g_Logger.LogException(ex, $"COMPUTER_ID={computerId}")
        End Try
    End Sub


    ''' <summary>
    ''' Clears ids sequentially, and an empty sequence does nothing.
    ''' </summary>
    Private Sub ClearMaintenanceMode(computerIds As IEnumerable(Of Integer))

        For Each id In computerIds
            ClearMaintenanceMode(id)
        Next
    End Sub

    ''' <summary>
    ''' Runs two passes: every endpoint call first, then every publish. Because models is enumerated
    ''' twice, Execute passes a List or an array so both passes see the same items. The caller's own
    ''' model objects are changed and published.
    ''' </summary>
    Private Sub ClearMaintenanceMode(models As IEnumerable(Of EvvaLin.Models.Computer))

        For Each model In models
            MessagingServiceEndpoints.ClearMaintenanceMode(Convert.ToInt32(model.Id))
        Next

        Try
            For Each model In models
                model.IsMaintenanceModeEnabled = False
                MessagingService.MessagingService.Instance.Publish(New ObjectModifiedEventMessage(Of EvvaLin.Models.Computer)(model, Nothing))
            Next
        Catch ex As Exception
            ' A failure while publishing ends the loop for the remaining models and is logged
            ' without a computer id.
            g_Logger.LogException(ex, Nothing)
        End Try
    End Sub

#End Region
End Class
End Namespace
