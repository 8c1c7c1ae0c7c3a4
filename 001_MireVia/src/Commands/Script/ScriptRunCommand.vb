' Runs a script against managed targets chosen in the UI, either one at a time or as a batch of
' computers or network devices. RunScriptCommand checks the system Script permission in MayExecute
' and per-target rights in CanExecute. Execute then routes each TargetedObject by type: clients,
' locations, contacts and groups become command args on a menu item, while computers and network
' devices become a ScriptRunInfo, and both are handed to ScriptMenuClick. A network device is run
' through the computer linked to it in the networkdevices table; that computer must have reported
' within 35 seconds, and the user must be allowed to run scripts on it. RunScriptCommandWrapper
' binds a fixed script id, turns model objects into TargetedObjects and delegates every call to a
' RunScriptCommand.
Imports EvvaLin.Interfaces
Imports EvvaLin.Models
Imports EvvaLin.Repositories
Imports EvvaLinCommon
Imports EvvaLinCommon.Extensions
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Constants
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.Classes.ContextMenuHelper.Classes
Imports MireVia.EvvaLinConnection
Imports MireVia.MessagingService.Constants

Namespace Commands.Script
  ''' <summary>
  ''' Command for running a script.
  ''' </summary>
  ''' <remarks>
  ''' Context Menu Parameters(only one value can be retrieved at runtime):
  ''' Parameter -> TargetedObject -> value
  ''' DeviceId -> TargetId -> {Probeid, LocationID, ClientId, ContactID, NetDeviceId, GroupId}
  ''' ScriptId -> AdditionalInfo -> {ScriptId}
  ''' </remarks>
  Public Class RunScriptCommand
    Inherits CommandBase

    ''' <summary>
    ''' Created once in the constructor; each probe lookup opens a new connection from it and
    ''' disposes that connection when the query returns.
    ''' </summary>
    Private ReadOnly _connectionFactory As IEvvaLinConnectionFactory

    ''' <summary>
    ''' The window service kept here shows the dialogs that GetProbeForNetworkDevice raises before
    ''' it throws.
    ''' </summary>
    Public Sub New(dal As IControlCenterDAL, windowService As IWindowService)
      _connectionFactory = New EvvaLinConnectionFactory()
      _dal = dal
      _windowService = windowService
    End Sub


    Public Overrides ReadOnly Property CommandName As String
      Get
        Return "Run Script Command"
      End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
      Get
        Return IxbeDor.Classes.Constants.RunScriptCommandGuid
      End Get
    End Property

    ''' <summary>
    ''' Returns true if the command can be executed. It does NOT take the current state of items selected into consideration
    ''' </summary>
    Public Overrides Function MayExecute(parameter As Object) As Boolean
      ' Only the system-wide Script permission is checked and the parameter is ignored, so
      ' target-level rights are left to CanExecute.
      Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Script)
    End Function

    ''' <summary>
    ''' Returns true if the command can run on the target AND the user has access. Is dependent upon parameter information.
    ''' </summary>
    ''' <remarks>
    ''' The parameter should be a TargetedObject with the AdditionalParameter Set to the ScriptID.
    ''' </remarks>
    Public Overrides Function CanExecute(parameter As Object) As Boolean
      ' A single target passes only when its type and id pass the single-selection rules and
      ' AdditionalInfo holds a boxed Integer script id; a script id boxed as a Long or a string is
      ' rejected.
      If TypeOf (parameter) Is TargetedObject Then
        Dim targetedObj = DirectCast(parameter, TargetedObject)
        If Not CanScriptRunOnObject(targetedObj.TargetType, targetedObj.TargetId, False) OrElse Not TypeOf (
            targetedObj.
                AdditionalInfo) Is Integer Then Return False

        Return True
      ElseIf TypeOf (parameter) Is IEnumerable(Of TargetedObject) Then
        Dim targets = DirectCast(parameter, IEnumerable(Of TargetedObject))


        ' More than one target switches to the stricter multi-selection rules, where only
        ' computers and network devices can pass: two contacts give False, although one contact
        ' alone gives True. An empty sequence skips both loops and returns True.
        If (targets.Count > 1) Then
          For Each target In targets
            If Not CanScriptRunOnObject(target.TargetType, target.TargetId, True) OrElse Not TypeOf (
                target.
                    AdditionalInfo) Is Integer Then Return False
          Next
        Else
          For Each target In targets
            If Not CanScriptRunOnObject(target.TargetType, target.TargetId, False) OrElse Not TypeOf (
                target.
                    AdditionalInfo) Is Integer Then Return False
          Next
        End If
        Return True
      End If

      ' Any other parameter type, including Nothing, cannot be executed.
      Return False
    End Function

    ''' <summary>
    ''' Executes this script against the parameter.
    ''' </summary>
    Public Overrides Sub Execute(parameter As Object)
      If TypeOf (parameter) Is TargetedObject Then 'The targeted object is the device to run the script on. The AdditionalInfo field is a Script Id

        ProcessTargetedObject(DirectCast(parameter, TargetedObject))
      ElseIf TypeOf (parameter) Is IEnumerable(Of TargetedObject) Then
        Dim parameters = DirectCast(parameter, IEnumerable(Of TargetedObject))

        ' A batch runs only when all targets share the first target's type and that type is a
        ' computer or network device; a batch of any other type does nothing. A selection with
        ' mixed types runs each target on its own. Exceptions are logged, as the probe lookup has
        ' already shown the user a dialog before throwing.
        If parameters.Count > 1 AndAlso parameters.All(Function(p) p.TargetType = parameters(0).TargetType) Then
          ' Example: three targets of type Computer reach ProcessTargetedObjects and produce a
          ' single ScriptRunInfo whose Ids list holds all three ids.
          Select Case parameters(0).TargetType
            Case ManagedType.Computer, ManagedType.NetworkDevice
              Try
                ProcessTargetedObjects(parameters)
              Catch ex As Exception
                g_Logger.LogEvent(
                                "Unable to execute Run Script batch. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
              End Try
          End Select
        Else
          ' Each target is tried on its own and its exception is dropped, so one failing target
          ' does not stop the rest. A network device without an active probe still shows its
          ' dialog before it fails.
          For Each targetedObject In parameters
            Try
              ProcessTargetedObject(targetedObject)
            Catch ex As Exception
            End Try
          Next
        End If
      End If
    End Sub

    Private Sub ProcessTargetedObject(target As TargetedObject)
      ' Execute does not call CanExecute, so the script id is checked again here; a non-Integer
      ' AdditionalInfo throws before any lookup.
      If Not TypeOf (target.AdditionalInfo) Is Integer Then _
        Throw New ArgumentException(
            $"Unsupported argument type in AdditionalInfo for EvvaLin 'Run Script' command. Expecting Integer.")

      ' Clients, locations, contacts and groups take the menu-item path, computers and network
      ' devices take the ScriptRunInfo path, and any other type is ignored without error. TargetId
      ' must be a boxed Integer or the DirectCast throws InvalidCastException.
      If target.TargetType = ManagedType.Client OrElse target.TargetType = ManagedType.Location OrElse
         target.TargetType = ManagedType.Contact OrElse target.TargetType = ManagedType.Group Then
        ExecuteMenuScriptCommand(target)
      ElseIf target.TargetType = ManagedType.Computer OrElse target.TargetType = ManagedType.NetworkDevice Then
        ScriptMenuClick(PopulateComputerScriptRunInfo(target, DirectCast(target.TargetId, Integer)), EventArgs.Empty, Nothing)
      End If
    End Sub

    Private Sub ProcessTargetedObjects(targets As IEnumerable(Of TargetedObject))
      ' Only the first target's type and script id are examined. The only caller, Execute, has
      ' already made sure every target shares that type, and the script ids of later targets are
      ' never read.
      Dim target = targets(0)
      If Not TypeOf (target.AdditionalInfo) Is Integer Then _
        Throw New ArgumentException(
            $"Unsupported argument type in AdditionalInfo for EvvaLin 'Run Script' command. Expecting Integer.")

      If target.TargetType = ManagedType.Client OrElse target.TargetType = ManagedType.Location OrElse
         target.TargetType = ManagedType.Contact OrElse target.TargetType = ManagedType.Group Then
        Throw New NotSupportedException("To run a script on multiple objects besides computers is not yet supported.")
      ElseIf target.TargetType = ManagedType.Computer OrElse target.TargetType = ManagedType.NetworkDevice Then
        ScriptMenuClick(PopulateComputerScriptRunInfo(targets), EventArgs.Empty, Nothing)
      End If
    End Sub

    ''' <summary>
    ''' Builds run info for one computer or network device, and ScriptName is looked up by the same
    ''' integer as ScriptId. For a network device, ComputerId holds the probe computer returned by
    ''' GetProbeForNetworkDevice, which shows a dialog and throws when none is active or permitted.
    ''' Any other type leaves the target fields unset.
    ''' </summary>
    Private Function PopulateComputerScriptRunInfo(targetedObject As TargetedObject,
                                                   id As Integer) As ScriptRunInfo
      Dim scriptInfo = New ScriptRunInfo() _
          With {
              .ScriptId = DirectCast(targetedObject.AdditionalInfo, Integer),
              .ScriptName = objCache.Scripts.GetValue(CInt(targetedObject.AdditionalInfo.ToString()))
          }

      If targetedObject.TargetType = ManagedType.Computer Then
        scriptInfo.Type = TargetTypes.Computer
        scriptInfo.ComputerId = id
        scriptInfo.ComputerName = getComputerName(id)
      ElseIf targetedObject.TargetType = ManagedType.NetworkDevice Then
        scriptInfo.Type = TargetTypes.NetworkDevice
        scriptInfo.NetworkDeviceId = id
        scriptInfo.NetworkDeviceName = getNetworkDeviceName(id)
        scriptInfo.ComputerId = GetProbeForNetworkDevice(id)
      End If

      Return scriptInfo
    End Function

    Private Function PopulateComputerScriptRunInfo(targets As IEnumerable(Of TargetedObject)) As ScriptRunInfo
      ' TargetId of every target must be a boxed Integer. Ids carries the whole selection, while
      ' the single-target fields below come from the first id only: ids 7, 9 and 11 give
      ' ComputerId 7 and the computer name for 7.
      Dim idList As New List(Of Integer)(targets.Select(Function(t) DirectCast(t.TargetId, Integer)))
      Dim scriptInfo = New ScriptRunInfo() _
          With {
              .ScriptId = DirectCast(targets(0).AdditionalInfo, Integer), .ScriptName = objCache.Scripts.GetValue(
                  CInt(
                    targets(
                      0).
                      AdditionalInfo.
                      ToString())), .Ids = idList
          }

      Select Case targets.First.TargetType
        Case ManagedType.Computer

          scriptInfo.ComputerId = idList.First
          scriptInfo.ComputerName = getComputerName(scriptInfo.ComputerId)
          scriptInfo.Type = TargetTypes.Computer

        Case ManagedType.NetworkDevice

          scriptInfo.NetworkDeviceId = idList.First
          ' Every network device's probe is looked up and permission-checked; the first one's
          ' probe is stored for the batch.
          For Each deviceId In idList
            GetProbeForNetworkDevice(deviceId)
          Next
          ' The first device's probe is looked up a second time here to store its id, so that
          ' device's query runs twice in a batch.
          scriptInfo.ComputerId = GetProbeForNetworkDevice(scriptInfo.NetworkDeviceId)
          scriptInfo.NetworkDeviceName = getNetworkDeviceName(scriptInfo.NetworkDeviceId)
          scriptInfo.Type = TargetTypes.NetworkDevice
      End Select

      Return scriptInfo
    End Function

    ''' <summary>
    ''' Builds command args for a non-device target and passes a menu item titled with the script
    ''' name to ScriptMenuClick; the item's parent text names the script category. Failures are
    ''' logged and not rethrown, so callers never see them.
    ''' </summary>
    Private Sub ExecuteMenuScriptCommand(targetedObject As TargetedObject)
      Try
        Dim menuText As String

        Dim cla = New EvvaLinCommandArgs()
        ' AdditionalInfo must be a boxed Integer, and the same id also keys the script name
        ' lookup.
        cla.CommandID = DirectCast(targetedObject.AdditionalInfo, Integer)
        cla.CommandName = objCache.Scripts.GetValue(cla.CommandID)

        If targetedObject.TargetType = ManagedType.Client Then
          cla.ClientID = DirectCast(targetedObject.TargetId, Integer)
          menuText = "Computer Scripts"

        ElseIf targetedObject.TargetType = ManagedType.Location Then
          cla.LocationID = DirectCast(targetedObject.TargetId, Integer)
          menuText = "Computer Scripts"

        ElseIf targetedObject.TargetType = ManagedType.Contact Then
          menuText = "Contact Scripts"
          cla.ContactID = DirectCast(targetedObject.TargetId, Integer)
        ElseIf targetedObject.TargetType = ManagedType.NetworkDevice Then
          menuText = "Network Device Scripts"
          cla.NetDeviceID = DirectCast(targetedObject.TargetId, Integer)
        ElseIf targetedObject.TargetType = ManagedType.Group Then
          menuText = "Group Scripts"
          cla.GroupID = DirectCast(targetedObject.TargetId, Integer)
        Else

          ' Unsupported target types leave without running anything.
          Return
        End If

        ' A script found in the client script list switches the category to "Client Scripts".
        ' Entries are matched by their string form: the script name, a null character, then the
        ' id. For a script named Reboot with id 12, the key is Reboot, the null character, then
        ' 12.
        If objCache.ClientScriptslist IsNot Nothing Then
          For Each clientScript In objCache.ClientScriptslist
            If clientScript.ToString().CompareTo($"{cla.CommandName}{vbNullChar}{cla.CommandID}") = 0 Then
              menuText = "Client Scripts"
              Exit For
            End If
          Next
        End If

        ' The target id is also passed as text in tagData.
        cla.tagData = targetedObject.TargetId.ToString

        ' The child item is attached to a parent whose text is the category chosen above, and only
        ' the child is passed on.
        Dim m As New MenuItem(menuText)
        Dim menuitem1 = New MenuItem(cla.CommandName)

        m.MenuItems.Add(menuitem1)

        ScriptMenuClick(menuitem1, Nothing, cla)
      Catch ex As Exception
        g_Logger.LogEvent(
                        "Unable to execute ExecuteMenuScriptCommand. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
      End Try
    End Sub

    ''' <summary>
    ''' returnValue starts as False, so SubGroup and any type not listed yield False. Network
    ''' devices pass here without a permission check; their probe computer's Run permission is
    ''' checked in GetProbeForNetworkDevice during Execute. An id that is not an Integer fails
    ''' rather than throws.
    ''' </summary>
    Private Function CanScriptRunOnObject(type As ManagedType, id As Object, multiSelect As Boolean) As Boolean
      Dim returnValue As Boolean

      If multiSelect Then
        Select Case type


          Case ManagedType.SubGroup
            Exit Select
          Case ManagedType.Computer
            If TypeOf (id) IsNot Integer Then
              returnValue = False
            Else
              returnValue = g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Run, DirectCast(id, Integer))
            End If
          Case ManagedType.NetworkDevice
            returnValue = True
          Case ManagedType.Client
            returnValue = False
          Case ManagedType.Contact
            returnValue = False
          Case ManagedType.Group
            returnValue = False
          Case ManagedType.Location
            returnValue = False

        End Select
      Else
        ' Contacts pass without a check. Locations are checked as the client that
        ' objCache.LocationClientID maps them to, using the client Run permission. Groups pass the
        ' computer Run permission value to GroupAccess.
        Select Case type
          Case ManagedType.Computer
            If TypeOf (id) IsNot Integer Then
              returnValue = False
            Else
              returnValue = g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Run, DirectCast(id, Integer))
            End If
          Case ManagedType.NetworkDevice
            returnValue = True
          Case ManagedType.Client
            If TypeOf (id) IsNot Integer Then
              returnValue = False
            Else
              returnValue = g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Run, DirectCast(id, Integer))
            End If
          Case ManagedType.Contact
            returnValue = True
          Case ManagedType.Group
            If TypeOf (id) IsNot Integer Then
              returnValue = False
            Else
              returnValue = g_Permissions.GroupAccess(PermissionsManager.ComputerPermissions.Run, DirectCast(id, Integer))
            End If
          Case ManagedType.Location
            If TypeOf (id) IsNot Integer Then
              returnValue = False
            Else
              returnValue = g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Run,
                                                     objCache.LocationClientID(DirectCast(id, Integer)))
            End If
          Case ManagedType.SubGroup
          Case Else
            Exit Select
        End Select
      End If

      Return returnValue
    End Function

    ''' <summary>
    ''' Finds the computer linked to the network device in networkdevices whose LastContact is less
    ''' than 35 seconds before the database's NOW(): a contact 20 seconds ago qualifies, one 40
    ''' seconds ago does not. The device id is bound as a query parameter. With no row or a blank
    ''' result, the user sees a dialog and an exception follows; a result that is not a number makes
    ''' Integer.Parse throw.
    ''' </summary>
    Private Function GetProbeForNetworkDevice(netDeviceId As Integer) As Integer
      Dim probeid As String
      Using connection As IEvvaLinConnection = _connectionFactory.CreateConnection(objConfig)
        Dim pq As New ParameterizedQuery()
        pq.Parameters.Add(New QueryParameter("@netdevice", netDeviceId.ToString()))
        pq.Query =
            "Select Computers.ComputerID From networkdevices join Computers Using (ComputerID) Where TIMESTAMPDIFF(Second,Computers.LastContact,NOW())<35 and networkdevices.DeviceID=@netdevice"

        probeid = connection.ExecuteScalarQuery(pq)
      End Using

      If probeid Is Nothing OrElse String.IsNullOrWhiteSpace(probeid) Then
        _windowService.ShowDialog(
            $"Unable to locate an active Probe Machine for Network Device with ID {netDeviceId}. The Probe Machine must have checked in within 35 seconds ago.",
            "Unable To Run Script", DialogButtons.Ok)
        Throw New Exception(
            $"Unable to locate an active Probe Machine for Network Device with ID {netDeviceId}. The Probe Machine must have checked in within 35 seconds ago.")
      End If
      Dim probe As Integer = Integer.Parse(probeid)
      ' A probe that is found but that the user may not run on also shows a dialog and then
      ' throws, so callers in this class stop before ScriptMenuClick.
      If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Run, probe) Then
        _windowService.ShowDialog(
            $"You do not have the required permissions to run scripts against the Probe Machine with ID {probe}.",
            "Unable To Run Script", DialogButtons.Ok)
        Throw New Exception(
            $"User does not have permission to run network device scripts on probe machine id {probe}.")

      End If
      Return Integer.Parse(probeid)
    End Function
  End Class

  ''' <summary>
  ''' Command for running a specific script.
  ''' </summary>
  ''' <remarks>
  ''' What this does is keep the script id we bound with/intercepted at creation time coupled with the reuseable RunScriptCommand.
  ''' This essentially allows us to intercept based on scriptId without altering existing bindings.
  ''' </remarks>
  Public Class RunScriptCommandWrapper
    Inherits CommandBase

    ''' <summary>
    ''' Typed as CommandBase, but the constructor only ever sets it from a RunScriptCommand.
    ''' </summary>
    Private ReadOnly _backingCommand As CommandBase

    ''' <summary>
    ''' Script id placed in AdditionalInfo of every TargetedObject this wrapper builds.
    ''' </summary>
    Private ReadOnly _scriptId As Integer

    Public Sub New(baseCommand As RunScriptCommand, scriptId As Integer)
      _backingCommand = baseCommand
      _scriptId = scriptId
    End Sub

    Public Overrides ReadOnly Property CommandName As String
      Get
        Return "Run Script Command Wrapper"
      End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
      Get
        ' Reading the key always throws, so this wrapper must not be registered or looked up by
        ' CommandKey.
        Throw New NotImplementedException(CommandName & " is an interum command not requiring a key.")
      End Get
    End Property

    Public Overrides Sub Execute(parameter As Object)
      _backingCommand.Execute(NormalizeParameter(parameter, _scriptId))
    End Sub

    ''' <summary>
    ''' The parameter is normalized even though RunScriptCommand.MayExecute ignores it, so an
    ''' unsupported parameter throws here instead of returning a value.
    ''' </summary>
    Public Overrides Function MayExecute(parameter As Object) As Boolean
      Return _backingCommand.MayExecute(NormalizeParameter(parameter, _scriptId))
    End Function

    Public Overrides ReadOnly Property MayExecuteChanges As Boolean
      Get
        Return _backingCommand.MayExecuteChanges
      End Get
    End Property

    Public Overrides Function CanExecute(parameter As Object) As Boolean
      Return _backingCommand.CanExecute(NormalizeParameter(parameter, _scriptId))
    End Function

    ''' <summary>
    ''' TargetedObject inputs pass through unchanged and keep their own AdditionalInfo rather than
    ''' _scriptId. Models are wrapped with their string Id parsed by Integer.Parse, which throws on
    ''' non-numeric ids; a list of three computers becomes three TargetedObjects carrying the same
    ''' script id. Lists are copied at once into a new List, and Nothing or any other type throws.
    ''' </summary>
    Private Function NormalizeParameter(parameter As Object, scriptId As Integer) As Object

      If TypeOf (parameter) Is TargetedObject OrElse TypeOf (parameter) Is IEnumerable(Of TargetedObject) Then
        Return parameter
      ElseIf TypeOf (parameter) Is EvvaLin.Models.Computer Then
        Return New TargetedObject(Integer.Parse(DirectCast(parameter, EvvaLin.Models.Computer).Id), ManagedType.Computer, scriptId)
      ElseIf TypeOf (parameter) Is Contact Then
        Return New TargetedObject(Integer.Parse(DirectCast(parameter, Contact).Id), ManagedType.Contact, scriptId)
      ElseIf TypeOf (parameter) Is NetworkDevice Then
        Return New TargetedObject(
            Integer.Parse(DirectCast(parameter, NetworkDevice).Id), ManagedType.NetworkDevice, scriptId)
      ElseIf TypeOf (parameter) Is IEnumerable(Of EvvaLin.Models.Computer) Then
        Dim tlist As New List(Of TargetedObject)
        For Each obj In DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer))
          tlist.Add(New TargetedObject(Integer.Parse(obj.Id), ManagedType.Computer, scriptId))
        Next
        Return tlist
      ElseIf TypeOf (parameter) Is IEnumerable(Of Contact) Then
        Dim tlist As New List(Of TargetedObject)
        For Each obj In DirectCast(parameter, IEnumerable(Of Contact))
          tlist.Add(New TargetedObject(Integer.Parse(obj.Id), ManagedType.Contact, scriptId))
        Next
        Return tlist
      ElseIf TypeOf (parameter) Is IEnumerable(Of NetworkDevice) Then
        Dim tlist As New List(Of TargetedObject)
        For Each obj In DirectCast(parameter, IEnumerable(Of NetworkDevice))
          tlist.Add(New TargetedObject(Integer.Parse(obj.Id), ManagedType.NetworkDevice, scriptId))
        Next
        Return tlist
      End If

      Throw New Exception("Unsupported parameter type.")
    End Function
  End Class
End Namespace
