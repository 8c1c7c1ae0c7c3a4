' Moves selected computers or contacts to a location the user picks, writes the change straight to
' the database and then notifies the rest of the application. MayExecute checks the global
' permissions for each item kind, CanExecute checks the ids in the selection, and Execute turns
' each accepted parameter into a list of Contact or Computer models for one of two PerformCommand
' overloads. Both overloads prompt for a location, resolve it and its client id, run SQL updates,
' refresh the tree and publish an ObjectModifiedEventMessage for each moved item. The computer
' path first screens out network probes through ValidateComputers, adds two Commands rows per
' computer, and rebuilds the global permissions manager after the move.
Imports MireVia.ControlCenter
Imports MireVia.EvvaLinConnection
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Interfaces
Imports MireVia.Services.PluginService.Interfaces
Imports EvvaLin
Imports EvvaLin.Data.Access
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Models
Imports EvvaLinCommon
Imports EvvaLinCommon.Extensions
Imports IxbeDor.Classes
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces
Imports System.Data
Imports System.Runtime.CompilerServices

Namespace Commands.SendTo
    ''' <summary>
    '''     SendTo Location Command
    ''' 
    ''' Moves computers or contacts to a Location selected by the user.
    ''' </summary>
    Public Class SendToLocation
        Inherits CommandBase

        Private ReadOnly _dal As IControlCenterDAL
        Private ReadOnly _windowOpener As IOpenWindow
        Private ReadOnly _windowService As IWindowService
        ''' <summary>
        ''' Maps both Computer and Contact to True. CanExecute passes it to
        ''' CommandHelpers.IsParameterAnAcceptableModel for any parameter type it does not check
        ''' itself.
        ''' </summary>
        Private ReadOnly _acceptableModels As New Dictionary(Of CommandHelpers.ModelType, Boolean) From {
            {CommandHelpers.ModelType.Computer, True},
            {CommandHelpers.ModelType.Contact, True}
        }

        Private ReadOnly Property LocalizationService As ILocalizationService = MireVia.Localization.LocalizationService.Instance
        Private ReadOnly Property MessageService As IMessagingService = MireVia.MessagingService.MessagingService.Instance
        ''' <summary>
        ''' A new factory is built for each command instance. The contact path uses it to open a
        ''' connection for each run.
        ''' </summary>
        Private ReadOnly Property EvvaLinConnectionFactory As IEvvaLinConnectionFactory = New MireVia.EvvaLinConnection.EvvaLinConnectionFactory()

        ''' <summary>
        '''     Contructor
        ''' </summary>
        ''' <param name="dal"></param>
        ''' <param name="windowOpener"></param>
        ''' <param name="windowService"></param>
        Public Sub New(dal As IControlCenterDAL, windowOpener As IOpenWindow, windowService As IWindowService)
            ' The DAL resolves locations, the window opener shows the location picker, and the
            ' window service shows the probe warnings.
            _dal = dal
            _windowOpener = windowOpener
            _windowService = windowService
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                ' Besides naming the command, this text is passed to the acceptable-model helper
                ' and included in listener error logs.
                Return "Send to Location"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.SendToLocation
            End Get
        End Property

        ''' <summary>
        '''     Users access to this command is based on what class of item
        '''     is being targeted by the command.
        ''' </summary>
        ''' <param name="parameter"></param>
        ''' <returns></returns>
        Public Overrides Function MayExecute(ByVal parameter As Object) As Boolean
            ' A TargetedObject whose TargetType is neither Computer nor Contact leaves the Select
            ' without returning. It then reaches the final Return False.
            If TypeOf parameter Is TargetedObject Then
                With DirectCast(parameter, TargetedObject)
                    Select Case .TargetType
                        Case EvvaLin.Interfaces.ManagedType.Computer
                            ' Moving a computer requires two rights, assigning computers to
                            ' locations and editing locations. Contacts need only the contact edit
                            ' right.
                            Return modMain.g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Location_Assign_Computers) AndAlso modMain.g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Edit_Location)
                        Case EvvaLin.Interfaces.ManagedType.Contact
                            Return modMain.g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Edit_Contact)
                    End Select
                End With
            ElseIf TypeOf parameter Is IEnumerable(Of ControlCenter.ViewModels.Dataviews.ComputerModel) OrElse
                    TypeOf parameter Is ControlCenter.ViewModels.Dataviews.ComputerModel OrElse
                    TypeOf parameter Is EvvaLin.Models.Computer OrElse
                    TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
                Return modMain.g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Location_Assign_Computers) AndAlso modMain.g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Edit_Location)
            ElseIf TypeOf parameter Is IEnumerable(Of ControlCenter.ViewModels.Dataviews.ContactModel) OrElse
                    TypeOf parameter Is ControlCenter.ViewModels.Dataviews.ContactModel OrElse
                    TypeOf parameter Is Contact OrElse
                    TypeOf parameter Is IEnumerable(Of Contact) Then
                Return modMain.g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Edit_Contact)
            End If

            Return False
        End Function

        Public Overrides ReadOnly Property MayExecuteChanges As Boolean
            Get
                ' Always True, so this command never reports an extra gate on making changes.
                Return True
            End Get
        End Property

        ''' <summary>
        '''     Determines whether the context sensitive UI function is visible or enabled based on the current selection.
        ''' </summary>
        ''' <param name="parameter"></param>
        ''' <returns></returns>
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            If TypeOf parameter Is TargetedObject Then
                Dim targetedObject As TargetedObject = DirectCast(parameter, TargetedObject)

                Select Case targetedObject.TargetType
                    Case EvvaLin.Interfaces.ManagedType.Computer
                        ' TargetId is an Object, so the type test comes before the cast. A
                        ' non-integer or a value of zero or less disables the command instead of
                        ' throwing.
                        Return TypeOf targetedObject.TargetId Is Integer AndAlso DirectCast(targetedObject.TargetId, Integer) > 0
                    Case EvvaLin.Interfaces.ManagedType.Contact
                        Return TypeOf targetedObject.TargetId Is Integer AndAlso DirectCast(targetedObject.TargetId, Integer) > 0
                End Select
                Return False
            ElseIf TypeOf parameter Is IEnumerable(Of ControlCenter.ViewModels.Dataviews.ComputerModel) Then
                Dim computerModels As IEnumerable(Of ControlCenter.ViewModels.Dataviews.ComputerModel) = DirectCast(parameter, IEnumerable(Of ControlCenter.ViewModels.Dataviews.ComputerModel))

                ' Any single id below 1 disables the whole selection. An empty list skips the loop
                ' and returns True.
                For Each getter As ControlCenter.ViewModels.Dataviews.ComputerModel In computerModels
                    If getter.AgentID < 1 Then Return False
                Next
                Return True
            ElseIf TypeOf parameter Is IEnumerable(Of ControlCenter.ViewModels.Dataviews.ContactModel) Then
                Dim contacts As IEnumerable(Of ControlCenter.ViewModels.Dataviews.ContactModel) = DirectCast(parameter, IEnumerable(Of ControlCenter.ViewModels.Dataviews.ContactModel))

                For Each getter As ControlCenter.ViewModels.Dataviews.ContactModel In contacts
                    If getter.ContactID < 1 Then Return False
                Next
                Return True
            End If

            ' Single dataview models and EvvaLin models, and any other type, are judged by the
            ' shared helper against _acceptableModels.
            Return CommandHelpers.IsParameterAnAcceptableModel(parameter, CommandName, _acceptableModels)
        End Function


        ''' <summary>
        '''     Carries out the main function for the context sensitive UI function.
        ''' </summary>
        Public Overrides Async Sub Execute(ByVal parameter As Object)
            ' This is an Async Sub, so nothing awaits it. Every failure has to be caught here,
            ' because PerformCommand's Boolean result is ignored.
            Try
                If TypeOf parameter Is TargetedObject Then
                    Dim targetedObject As TargetedObject = DirectCast(parameter, TargetedObject)
                    ' The cast throws InvalidCastException if TargetId is not an Integer. The
                    ' Catch below logs it.
                    Dim targetId As Integer = DirectCast(targetedObject.TargetId, Integer)

                    ' A TargetedObject of any other TargetType falls through and does nothing.
                    Select Case targetedObject.TargetType
                        Case EvvaLin.Interfaces.ManagedType.Contact
                            Await PerformCommand({New Contact() With {.Id = targetId.ToString()}})
                        Case EvvaLin.Interfaces.ManagedType.Computer
                            ' A TargetedObject carries only an id, so the computer name comes from
                            ' objCache.Computers. That name is shown if ValidateComputers reports
                            ' this computer as a probe.
                            Await PerformCommand({New EvvaLin.Models.Computer() With {.Id = targetId.ToString(),
                                .ComputerName = objCache.Computers.GetValue(targetId)}})
                    End Select
                ElseIf TypeOf parameter Is EvvaLin.Models.Computer Then
                    Await PerformCommand({DirectCast(parameter, EvvaLin.Models.Computer)})
                ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
                    ' ToList makes a single copy, so the repeated Count, ElementAt and For Each
                    ' passes downstream all read the same sequence.
                    Await PerformCommand(DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer)).ToList())
                ElseIf TypeOf parameter Is Contact Then
                    Await PerformCommand({DirectCast(parameter, Contact)})
                ElseIf TypeOf parameter Is IEnumerable(Of Contact) Then
                    Await PerformCommand(DirectCast(parameter, IEnumerable(Of Contact)).ToList())
                Else
                    ' Other parameter types, the dataview models included, end here. The Catch
                    ' below logs them.
                    Throw New ArgumentException("Unhandled argument type", "parameter")
                End If
            Catch ex As Exception
                ' PromptLocationSelection throws with this message when the picker is dismissed.
                ' Filtering it keeps a cancelled prompt out of the error log.
                If Not ex.Message.Contains("No location selected") Then LogEvent($"Error in SendToLocation Execute: {ex.Message}")
            End Try
        End Sub


        Private Function PromptLocationSelection() As Integer
            ' Returns Nothing when the user closes the selector without choosing a location.
            Dim searchableTreeItem As ISearchableTreeItem = _windowOpener.PromptSingleLocationTreeSelector("Send To Location", "Select which Location to send to")

            ' The throw unwinds through PerformCommand up to Execute, which treats this message as
            ' a quiet cancel.
            If searchableTreeItem Is Nothing Then Throw New InvalidConstraintException("No location selected")

            ' The tree item is assumed to be an IKeyedItem whose Key is the location id. Any other
            ' item type makes CType throw.
            Return (CType(searchableTreeItem, IKeyedItem).Key)
        End Function

        Private Async Function GetLocation(locationId As Integer) As Task(Of EvvaLin.Models.Location)
            Try
                ' The in-memory location cache is searched first. The full location list is loaded
                ' from the DAL only when the id is not cached.
                Dim location As EvvaLin.Models.Location = _dal.GetAllLocationsCache().Where(Function(match) match.Id = locationId).FirstOrDefault()
                If location Is Nothing Then
                    ' First throws when the id is absent from the full list too. That lands in the
                    ' Catch, which logs and returns Nothing, so the callers stop with False.
                    location = (Await _dal.GetAllLocationsAsync()).Where(Function(match) match.Id = locationId).First()
                End If
                Return location
            Catch ex As Exception
                g_Logger.LogEvent("Unable to get location from cache or REST. Exiting Send to Location command.", EventLogEntryType.Information, 1, False)
                Return Nothing
            End Try
        End Function

        Private Async Function PerformCommand(models As IEnumerable(Of Contact)) As Task(Of Boolean)
            ' The prompt runs before the stopwatch starts, so the time the user spends choosing is
            ' not part of the PERF figure.
            Dim selectedLocationId = PromptLocationSelection()
            Dim location As EvvaLin.Models.Location = Await GetLocation(selectedLocationId)
            If location Is Nothing Then Return False

            Dim sw As New Stopwatch()
            sw.Start()
            Dim clientId = 0

            ' A missing client, empty id or non-numeric id falls back to the cache. For example,
            ' Client.Id "12" gives 12, while Client.Id "" uses objCache.LocationClientID for the
            ' chosen location.
            If (location.Client Is Nothing) OrElse
                String.IsNullOrEmpty(location.Client.Id) OrElse
                Not IsNumeric(location.Client.Id) Then

                clientId = objCache.LocationClientID(selectedLocationId)
            Else
                clientId = Convert.ToInt32(location.Client.Id)
            End If

            ' Without a positive client id the command returns before any write, leaving the
            ' contacts unchanged.
            If clientId < 1 Then Return False

            Using evvalinConnection As IEvvaLinConnection = EvvaLinConnectionFactory.CreateConnection(objConfig)
                ' All contacts move in one statement whose IN list joins the ids as integers.
                ' Contacts 4 and 9 give "IN (4,9)". A non-numeric Id makes Convert.ToInt32 throw
                ' before the statement runs.
                evvalinConnection.ExecuteNonQuery(String.Format("UPDATE `Contacts` SET `LocationID`={0},`ClientID`={1} WHERE `ContactID` IN ({2});", selectedLocationId, clientId, String.Join(",", models.[Select](Function(getter As Contact) Convert.ToInt32(getter.Id)))))
            End Using

            ' Update the plugins
            Try
                ' The outer Try covers failures while enumerating the plugins. The inner Try lets
                ' one contact's plugin error be logged without skipping the remaining contacts or
                ' plugins.
                For Each contactPlugin As EvvaLin.Interfaces.IContact In objPlugin.ContactPlugin
                    For Each model As Contact In models
                        Try
                            contactPlugin.UpdateContact(objPlugin.GetContactInfo(Convert.ToInt32(model.Id)))
                        Catch ex As Exception
                            LogEvent($"Plugin Error Updating Contact. Ex: {ex.Message}")
                        End Try
                    Next
                Next
            Catch ex As Exception
                LogEvent($"Error getting Plugin objects. Ex: {ex.Message}")
            End Try

            ' Update the display
            FullTreeRefresh(Nothing)

            ' Update the ControlCenter
            For Each contact1 As Contact In models
                ' Setting Location before publishing means listeners receive the model with its
                ' new location already in place.
                contact1.Location = location
                Try
                    ' Message listeners take care of the UI and Caching updates for Client, Location, Computer and Contact.
                    MessageService.Publish(Of ObjectModifiedEventMessage(Of Contact))(New ObjectModifiedEventMessage(Of Contact)(contact1, Nothing))
                Catch ex As Exception
                    ' A throwing listener is logged, and publishing continues for the remaining
                    ' contacts.
                    LogEvent($"Listener of Contact Modified Event Message incurred an unhandled error and was captured at {CommandName} command. Message: {ex.Message}")
                End Try
            Next

            sw.[Stop]()
            ' models is enumerated again here. The array or list that Execute supplies gives the
            ' same count as the update.
            LogEvent($"PERF: SendToLocation. Type: Contacts. Count: {models.Count()}. Time in seconds: {sw.Elapsed.TotalSeconds}")

            Return True
        End Function

        Private Async Function PerformCommand(models As IEnumerable(Of EvvaLin.Models.Computer)) As Task(Of Boolean)
            ' Probe validation runs before the location prompt, so a selection that cannot move is
            ' rejected without asking for a location.
            If Not ValidateComputers(models) Then Return False

            Dim selectedLocationId = PromptLocationSelection()
            Dim location As EvvaLin.Models.Location = Await GetLocation(selectedLocationId)
            If location Is Nothing Then Return False

            Dim sw As New Stopwatch()
            sw.Start()
            Dim clientId = 0

            If (location.Client Is Nothing) OrElse
                String.IsNullOrEmpty(location.Client.Id) OrElse
                Not IsNumeric(location.Client.Id) Then

                clientId = objCache.LocationClientID(selectedLocationId)
            Else
                clientId = Convert.ToInt32(location.Client.Id)
            End If

            ' As on the contact path, a client id below 1 stops the command before any database
            ' change.
            If clientId < 1 Then Return False

            'SQL is written roughly like the following:
            '===========================START===================

            'UPDATE `Computers` SET `ClientID`=5, `LocationID`=3 WHERE `ComputerID` IN
            '(74);
            'UPDATE `ProductKeys` 
            'SET `ClientID`=5 
            'WHERE `ComputerID` IN (74);
            'UPDATE `Tickets` 
            'SET `ClientID`=5 
            'WHERE `ComputerID` IN (74);
            'INSERT INTO `Commands`(`Command`,`Parameters`,`ComputerID`) VALUES
            '(105, '25', 74), (105, '33', 74);


            ' =========================== END===================
            Dim computerIds As New List(Of String)

            ' Probes are skipped here even after the user chose to continue in ValidateComputers.
            ' Only the remaining computers are written and announced.
            For Each computer As EvvaLin.Models.Computer In models
                If computer.IsNetworkProbe.HasValue Then
                    If computer.IsNetworkProbe.Value = True Then
                        Continue For
                    End If
                Else
                    ' When IsNetworkProbe has no value, the objCache lookup serves as the probe
                    ' flag, the same test ValidateComputers uses.
                    If objCache(Convert.ToInt32(computer.Id), objdbCMD, False) Then
                        Continue For
                    End If
                End If

                ' Skips duplicate ids, so a computer selected twice gets a single pair of Commands
                ' rows.
                If Not computerIds.Contains(computer.Id) Then
                    computerIds.Add(computer.Id)
                End If
            Next

            Using evvalinConnection As IEvvaLinConnection = EvvaLinConnectionFactory.CreateConnection(objConfig)
                Try
                    Dim ids As String = String.Join(",", computerIds.Select(Function(computerId) Convert.ToInt32(computerId)))

                    Dim insertValues As New Text.StringBuilder()

                    For Each id As String In computerIds
                        ' Each computer gets two rows with command 105. The parameter is "2"
                        ' followed by the client id and "3" followed by the location id. With
                        ' client 12, location 7 and computers 74 and 80, this builds "(105, '212',
                        ' 74), (105, '37', 74),(105, '212', 80), (105, '37', 80)," before the
                        ' trailing comma is removed.
                        insertValues.Append(String.Format("(105, '2{0}', {2}), (105, '3{1}', {2}),", clientId, selectedLocationId, Convert.ToInt32(id)))
                    Next

                    Dim fixed As String = insertValues.Remove(insertValues.Length - 1, 1).ToString()

                    ' One batch moves the computers and sets the same client id on their
                    ' ProductKeys and Tickets rows, so those records follow the computer's new
                    ' client.
                    evvalinConnection.ExecuteNonQuery(String.Format("UPDATE `Computers` SET `ClientID`={0}, `LocationID`={1} WHERE `ComputerID` IN ({2});UPDATE `ProductKeys` SET `ClientID`={0} WHERE `ComputerID` IN ({2});UPDATE `Tickets` SET `ClientID`={0} WHERE `ComputerID` IN ({2});", clientId, selectedLocationId, ids))
                    ' The Commands insert runs only after the update batch succeeds. A failure in
                    ' either is logged and returns False, skipping the permission, tree and
                    ' message updates.
                    evvalinConnection.ExecuteNonQuery(String.Format("INSERT INTO `Commands`(`Command`,`Parameters`,`ComputerID`) VALUES {0};", fixed))
                Catch ex As Exception
                    LogEvent("Unable to send computers to a location. Message: " & ex.Message)
                    Return False
                End Try
            End Using

            ' Refresh permissions based on new location
            Dim managedSqlContext As New ManagedSqlContext(New ManagedSQLConnection(objConfig))
            Dim permissionRepository As New PermissionRepository(objConfig, New MireVia.EvvaLinConnection.EvvaLinConnectionFactory(), managedSqlContext)
            ' Replacing the global manager means later MayExecute checks, here and in other
            ' commands, read permissions reloaded after the move.
            g_Permissions = New PermissionsManager(objConfig.Username, permissionRepository)

            'Changes in permission could render the tree to become invalid, full refresh is mandated to run here.
            FullTreeRefresh(Nothing)

            'This is just broadcasting the event for UI and cache changes, the messaged receivers are acting on the messages.
            For Each computer As EvvaLin.Models.Computer In models
                ' Only computers that were actually written are given the new location and
                ' announced. Skipped probes keep their old location in the UI and cache.
                If computerIds.Contains(computer.Id) Then
                    computer.Location = location
                    Try
                        MessageService.Publish(Of ObjectModifiedEventMessage(Of EvvaLin.Models.Computer))(New ObjectModifiedEventMessage(Of EvvaLin.Models.Computer)(computer, Nothing))
                    Catch ex As Exception
                        LogEvent($"Listener of Computer Modified Event Message incurred an unhandled error and was captured at {CommandName} command. Message: {ex.Message}")
                    End Try
                End If
            Next

            sw.[Stop]()
            ' The count includes skipped probes and duplicates, so it can be larger than the
            ' number of computers moved.
            LogEvent($"PERF: SendToLocation. Type: Computers. Count: {models.Count()}. Time in seconds: {sw.Elapsed.TotalSeconds}")

            Return True
        End Function

        Private Function ValidateComputers(models As IEnumerable(Of EvvaLin.Models.Computer)) As Boolean
            ' A single computer that is a probe is always refused with a localized dialog. A mixed
            ' multi-selection can instead be allowed to continue.
            If models.Count() = 1 Then
                Dim isProbe = False
                Dim getter As EvvaLin.Models.Computer = models.ElementAt(0)
                Dim nullableFlag = getter.IsNetworkProbe

                If nullableFlag.HasValue Then
                    nullableFlag = getter.IsNetworkProbe
                    If nullableFlag.Value Then isProbe = True
                Else
                    If objCache(Convert.ToInt32(models.ElementAt(0).Id), objdbCMD, False) Then isProbe = True
                End If

                If isProbe Then
                    ' The localized message is formatted with the name followed by the id in
                    ' parentheses, for example "PC1(74)".
                    _windowService.ShowDialog(String.Format(LocalizationService.GetString("frmMain", "InfoCantMoveProbe", True), $"{getter.ComputerName}({getter.Id})"), LocalizationService.GetString("frmMain", "InfoCantMoveProbeHeader", True), DialogButtons.OK)
                    Return False
                End If
            Else
                Dim ids As New System.Text.StringBuilder()
                Dim probeCount = 0

                ' An empty selection runs no iterations, leaves ids empty and falls through to
                ' Return True.
                For Each computer As EvvaLin.Models.Computer In models
                    Dim nullableFlag = computer.IsNetworkProbe
                    Dim isProbe As Boolean = False

                    If nullableFlag.HasValue Then
                        nullableFlag = computer.IsNetworkProbe
                        isProbe = nullableFlag.Value
                    Else
                        isProbe = objCache(Convert.ToInt32(computer.Id), objdbCMD, False)
                    End If

                    If isProbe Then
                        probeCount = probeCount + 1
                        ' Each entry ends with a comma that is trimmed later. Probes PC1 (10) and
                        ' PC2 (11) end up as "PC1 (10),PC2 (11)".
                        ids.Append($"{computer.ComputerName} ({computer.Id}),")
                    End If
                Next

                If ids.Length > 0 Then
                    ' If every selected computer is a probe, nothing could move, so the user gets
                    ' a plain notice rather than the option to continue.
                    If probeCount = models.Count() Then
                        _windowService.ShowDialog("Unable to perform command as all computers are set as probes. Please disable them as probes in order to move them to another location", "Unable to Perform Command", DialogButtons.OK)
                        Return False
                    End If

                    ids.Remove(ids.Length - 1, 1)

                    ' With only some probes, the answer from ActionableResult decides whether the
                    ' command goes on. PerformCommand then skips the listed probes.
                    Return _windowService.ActionableResult($"The following computers cannot be moved as they are assigned as a probe and must be disabled before moved:{Environment.NewLine}{Environment.NewLine}{ids.ToString()}{Environment.NewLine}{Environment.NewLine}Are you sure you want to proceed?", "Unable to Send Some Computers", "CONTINUE")
                End If
            End If

            Return True
        End Function
    End Class
End Namespace
