' Deletes a location after checking permission, protected cases and dependent records. Execute
' takes either a raw location ID or a TargetedObject of type Location, looks up the location's
' name, and passes both to the ID-based DeleteLocation. That overload wraps the location in a tree
' node under a parent that carries the client ID, so the node-based DeleteLocation can do the
' work. The node-based overload refuses location 1, the last remaining location, and any location
' that still owns computers or mobile devices. Otherwise it asks for confirmation, moves or clears
' the location's tickets, passwords and contacts, notifies client plugins, writes an audit entry,
' deletes the rows and refreshes the tree. A successful deletion ends by publishing two messages
' so that other listeners can update.
Imports IxbeDor.Classes
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.ControlCenter.Classes
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Interfaces

Namespace Commands.Location
Public Class LocationDeleteCommand
    Inherits CommandBase

#Region "Constructors"

    ''' <summary>
    ''' Creates a new instance of the LocationDeleteCommand class.
    ''' </summary>
    ''' <param name="db">The database to use for this object.</param>
    ''' <param name="dal">The main ControlCenterDAL object.</param>
    ''' <param name="windowService">The service used for creating windows.</param>
    Public Sub New(db As IDb, dal As IControlCenterDAL, windowService As IWindowService)
        _name = "Location Delete"

        _messageService = MessagingService.MessagingService.Instance
        _db = db
        _windowService = windowService
        _dal = dal
    End Sub

#End Region

#Region "Properties"

    Private ReadOnly Property MessageService As IMessagingService
        Get
            Return _messageService
        End Get
    End Property

    ''' <summary>The command name.</summary>
    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Delete Location"
        End Get
    End Property

    ''' <summary>The unique key for this command.</summary>
    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.LocationDeleteCommandGuid
        End Get
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Returns True only when the current user holds the LocationDelete permission for the client
    ''' that owns the location, which is found through objCache.LocationClientID. Any other
    ''' parameter type, or a TargetedObject of another type, gives False.
    ''' </summary>
    Public Overrides Function CanExecute(parameter As Object) As Boolean
        If TypeOf parameter Is Integer Then
            Return g_Permissions.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.LocationDelete, objCache.LocationClientID(CInt(parameter)))
        End If
        If TypeOf parameter Is TargetedObject Then
            Dim target = DirectCast(parameter, TargetedObject)
            Select Case target.TargetType
                Case EvvaLin.Interfaces.ManagedType.Location
                    Return g_Permissions.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.LocationDelete, objCache.LocationClientID(CInt(target.TargetId)))
            End Select
        End If
        Return False
    End Function

    ''' <summary>
    ''' Accepts the same two parameter shapes as CanExecute but does not check permission itself,
    ''' because the node-based DeleteLocation runs its own check. Any other parameter does nothing.
    ''' </summary>
    Public Overrides Sub Execute(parameter As Object)
        If TypeOf parameter Is Integer Then
            Dim locationId As Integer = CType(parameter, Integer)
            ' The name only labels the prompts, the log line and the audit entry; the ID drives
            ' every query.
            DeleteLocation(locationId, getLocationName(locationId, "Not Selected"))
            Exit Sub
        End If
        If TypeOf parameter Is TargetedObject Then
            Dim target = DirectCast(parameter, TargetedObject)
            Select Case target.TargetType
                Case EvvaLin.Interfaces.ManagedType.Location
                    Dim locationId As Integer = CType(target.TargetId, Integer)
                    DeleteLocation(locationId, getLocationName(locationId, "Not Selected"))
            End Select
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Deletes a location from the specified ID, without confirmation.
    ''' </summary>
    ''' <param name="locationId">The locationId to delete.</param>
    ''' <param name="locationName">The name of the location.</param>
    Private Sub DeleteLocation(locationId As Integer, locationName As String)
        ' A location that is not in the cache is ignored without any prompt, because its owning
        ' client cannot be found.
        If Not objCache.LocationClientID.ContainsKey(locationId) Then
            Return
        End If

        ' The node-based overload reads the location ID from the node's Tag and the owning client
        ' ID from its parent's Tag. A detached node and a throwaway parent holding the client ID
        ' are therefore built here to supply both values.
        Dim node As New TreeNode With {
            .Text = locationName,
            .Tag = locationId
        }
        Dim parentNode As New TreeNode()
        parentNode.Text = "FakeParent"
        parentNode.Tag = objCache.LocationClientID(locationId)
        parentNode.Nodes.Add(node)
        DeleteLocation(node)
    End Sub

    ''' <summary>
    ''' Returns True only when the location was deleted; every refusal, cancelled prompt or caught
    ''' exception returns False. The checks run in this order: permission, then not location 1 with
    ''' more than one location in total, then no computers or mobile devices, then user
    ''' confirmation.
    ''' </summary>
    Private Function DeleteLocation(ByRef sn As TreeNode) As Boolean
        Try
            Dim lngLocationID As Integer = sn.Tag
            If g_Permissions.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.LocationDelete, sn.Parent.Tag) Then

                ' For example, a system whose only location is 5 has a count of 1 and is refused,
                ' and location 1 is refused whatever the count.
                If Not CInt(sn.Tag) = 1 AndAlso CInt(_db.GetValue("Select Count(*) from locations", "-9999", False)) > 1 Then
                    'Does this location still have computers or mobiles?
                    If CInt(_db.GetValue("Select (Select Count(*) from Computers where Computers.LocationID=" & lngLocationID.ToString & ")+" &
                                    "(Select Count(*) from mobiledevices where mobiledevices.LocationID=" & lngLocationID.ToString & ");", "-9999", False)) = 0 Then
                        If Not _windowService.ActionableResult($"Are you sure you want to delete Location ""{sn.Text} ({sn.Tag})""?", "Delete Location?", "DELETE") Then
                            Return (False)
                        End If

                        'Has contacts, tickets or passwords
                        If CInt(_db.GetValue("Select (Select Count(*) from contacts where LocationID=" & lngLocationID.ToString & ")+" &
                                        "(Select Count(*) from passwords where LocationID=" & lngLocationID.ToString & ")+" &
                                        "(Select Count(*) from tickets where LocationID=" & lngLocationID.ToString & ");", "-9999", False)) <> 0 Then
                            'find a location to reassign to, no more blind reassignment of contacts tickets and passwords to the first available location
                            'The client will destroy its own locationID
                            Dim lngClientID As Integer = _db.GetValue($"SELECT `ClientID` FROM `locations` WHERE `LocationID` = {lngLocationID};", "-9999", False)
                            Dim frm As New frmImporter
                            frm.Text = "Choose Location to Replace " & sn.Text
                            frm.Button1.Text = "Reassign"

                            ' The list view is prepared before its columns and items are replaced,
                            ' and is finished with FinishListView only after the user agrees to
                            ' proceed.
                            Dim lvs As ListViewState
                            lvs = PrepareListView(frm.lst)
                            frm.lst.Columns.Clear()
                            frm.lst.Columns.Add("Location")
                            frm.lst.MultiSelect = False
                            frm.chkAll.Visible = False
                            frm.chkLocation.Visible = False
                            ' SingleCheck together with MultiSelect off limits the user to picking
                            ' one target location.
                            frm.SingleCheck = True
                            frm.chkLocation.Visible = False
                            ' The location being deleted is excluded, and the rest are sorted by
                            ' name for the picker.
                            Dim ds As DataSet = _db.ExecuteDataTable($"Select LocationID, Name FROM locations Where ClientID =  {lngClientID} AND LocationID <> {lngLocationID} Order by Name", False)
                            If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                                For Each objDRV As DataRow In ds.Tables(0).Rows
                                    ' Each item's Tag keeps the LocationID as a string, which is
                                    ' converted back to an Integer when it is read as the
                                    ' reassignment target.
                                    frm.lst.Items.Add(objDRV("Name").ToString).Tag = objDRV("LocationID").ToString
                                Next
                            Else
                                'there were no other locations, reassign to the root (0) contact, tickets, and passwords
                                frm.Dispose()
                                frm = Nothing
                                If Not _windowService.ActionableResult($"This client has no other Locations to reassign ""{sn.Text}""'s Tickets, Passwords and Contacts to. Are you sure you would like to delete this Location?", "Delete Location?", "DELETE") Then
                                    Return (False)
                                End If
                                _db.Execute($"UPDATE `tickets` SET LocationID=0 WHERE `LocationID`={lngLocationID}", False)
                                _db.Execute($"UPDATE `passwords` SET LocationID=0 WHERE `LocationID`={lngLocationID}", False)
                                _db.Execute($"UPDATE `contacts` SET LocationID=0 WHERE `LocationID`={lngLocationID}", False)

                                'remove this from the tree
                                ' A failing plugin is logged and skipped, so its error never
                                ' stops the database deletion that follows.
                                For Each client As EvvaLin.Interfaces.IClient In objPlugin.ClientPlugin
                                    Try
                                        client.DeleteLocation(objPlugin.GetLocationInfo(sn.Tag))
                                    Catch ex As Exception
                                        LogEvent("DeleteLocation Exception: " & ex.Message)
                                    End Try
                                Next
                                ' The backup attached to the audit entry is generated from the
                                ' locations row before that row is deleted.
                                g_Audit.AuditAction(sn.Text, EvvaLin.Classes.AuditManager.AuditObjects.Location_Delete, sn.Tag.ToString(), _db, GenerateBackup("locations", sn.Tag, "LocationID", _db), "", "")
                                _db.Execute($"DELETE FROM `locations` WHERE `LocationID` = {lngLocationID}", False)
                                _db.Execute($"DELETE FROM `h_locationstats` where `LocationID` = {lngLocationID}", False)
                                _db.Execute($"DELETE FROM `RetiredAssets` WHERE `LocationID` = {lngLocationID}", False)
                                _db.Execute($"DELETE FROM `networkdevices` WHERE `LocationID` = {lngLocationID}", False)
                                LegacyConsole.WriteLine("Location ""{0}"" (ID: {1}) deleted.", sn.Text, lngLocationID)
                                ' Removes the node from its parent, which in this flow is the
                                ' parent built by the ID-based overload.
                                sn.Remove()
                                FullTreeRefresh(Nothing)
                                PublishLocationDeleteMessage(lngLocationID)
                                Return (True)
                            End If


                            ' The form has been filled but not yet shown. Declining here disposes
                            ' it and cancels the deletion without moving anything, even though the
                            ' user already confirmed once.
                            If Not _windowService.ActionableResult($"""{ sn.Text }"" has associated contacts, tickets and passwords that must be moved before the Location can be deleted. Would you like to proceed?",
                                             "Move Items and Proceed?",
                                             "PROCEED") Then
                                frm.Dispose()
                                frm = Nothing
                                Return False
                            End If

                            FinishListView(lvs, True)

                            'Prompt for location to transfer to.
                            If frm.ShowDialog(modMain.objFrmMain) = System.Windows.Forms.DialogResult.OK AndAlso frm.lst.CheckedItems.Count > 0 Then
                                'Reassign to another location
                                For Each objLVI As ListViewItem In frm.lst.CheckedItems
                                    ' The string Tag is converted implicitly back to an Integer
                                    ' ID.
                                    Dim lngNewLocationID As Integer = objLVI.Tag
                                    _db.Execute($"UPDATE `tickets` SET `LocationID`={lngNewLocationID} WHERE `LocationID`={lngLocationID}", False)
                                    _db.Execute($"UPDATE `passwords` SET `LocationID`={lngNewLocationID} WHERE `LocationID`={lngLocationID}", False)
                                    _db.Execute($"UPDATE `contacts` SET `LocationID`={lngNewLocationID} WHERE `LocationID`={lngLocationID}", False)
                                    Exit For    'only one Location can be selected, so only the first checked item is handled.
                                Next
                            Else
                                ' Declining keeps the location and its dependents unchanged.
                                ' Accepting sets their LocationID to 0, as the no-sibling path
                                ' does.
                                If Not _windowService.ActionableResult("No Location was selected. Would you like to still delete this Location and dissociate its Tickets, Passwords and Contacts?", "Confirm Deletion and Dissociation", "DELETE") Then
                                    frm.Dispose()
                                    frm = Nothing
                                    Return (False)
                                End If
                                _db.Execute($"UPDATE `tickets` SET LocationID=0 WHERE `LocationID`={lngLocationID}", False)
                                _db.Execute($"UPDATE `passwords` SET LocationID=0 WHERE `LocationID`={lngLocationID}", False)
                                _db.Execute($"UPDATE `contacts` SET LocationID=0 WHERE `LocationID`={lngLocationID}", False)
                            End If

                            ' Reached after either reassignment or dissociation, so the form is
                            ' disposed on both paths before the deletion proceeds.
                            frm.Dispose()
                            frm = Nothing
                        End If

                        'remove this from the tree
                        For Each client As EvvaLin.Interfaces.IClient In objPlugin.ClientPlugin
                            Try
                                client.DeleteLocation(objPlugin.GetLocationInfo(sn.Tag))
                            Catch ex As Exception
                                LogEvent("DeleteLocation Exception: " & ex.Message)
                            End Try
                        Next
                        g_Audit.AuditAction(sn.Text, EvvaLin.Classes.AuditManager.AuditObjects.Location_Delete, sn.Tag.ToString(), _db, GenerateBackup("locations", sn.Tag, "LocationID", _db), "", "")
                        ' The location row and its stats, retired-asset and network-device rows
                        ' are deleted by ID. Tickets, passwords and contacts have already been
                        ' moved, and computers and mobile devices were required to be absent.
                        _db.Execute($"DELETE FROM `locations` WHERE `LocationID` = {lngLocationID}", False)
                        _db.Execute($"DELETE FROM `h_locationstats` where `LocationID` = {lngLocationID}", False)
                        _db.Execute($"DELETE FROM `RetiredAssets` WHERE `LocationID` = {lngLocationID}", False)
                        _db.Execute($"DELETE FROM `networkdevices` WHERE `LocationID` = {lngLocationID}", False)

                        LegacyConsole.WriteLine("Location ""{0}"" (ID: {1}) deleted.", sn.Text, lngLocationID)
                        sn.Remove()
                        ' The tree is rebuilt after the node is removed, so the display matches
                        ' the database.
                        FullTreeRefresh(Nothing)

                        ' Messages are published only after every delete statement has run.
                        PublishLocationDeleteMessage(lngLocationID)

                        Return (True)
                    Else
                        ' Reached when the combined computer and mobile device count is non-zero.
                        _windowService.ShowDialog($"""{sn.Text}"" has Computers or Mobile Devices associated with it and can not be deleted until those items are removed or reassigned.", "Unable to Delete", DialogButtons.Ok)
                    End If
                Else
                    _windowService.ShowDialog($"Unable to delete ""{sn.Text}"" as it is the first Location in the system.", "Unable to Delete", DialogButtons.Ok)
                End If
            Else
                ' Permission is checked against the client ID held in the parent node's Tag.
                _windowService.ShowDialog("Unable to delete Location: access is denied.", "Access Denied", DialogButtons.Ok)
            End If
            Return (False)

        Catch ex As Exception
            ' Any exception raised during the checks, prompts or statements is logged and reported
            ' as a failure.
            LogEvent("Error deleting location:" & ex.Message)
            Return (False)
        End Try


    End Function

    ''' <summary>
    ''' Publishes an object-deleted message carrying a Location model with only its Id set, then a
    ''' contact Update message that follows any contact reassignment done earlier. Each publish has
    ''' its own Try, so an exception thrown by a listener of the first message does not stop the
    ''' second. Such exceptions are logged as errors and not rethrown.
    ''' </summary>
    Private Sub PublishLocationDeleteMessage(locationId As Integer)
        Try
            Dim modelObject As New EvvaLin.Models.Location With {
                .Id = locationId
            }
            MessageService.Publish(New ObjectDeletedEventMessage(Of EvvaLin.Models.Location)(modelObject, Nothing))
        Catch ex As Exception
            g_Logger.LogEvent($"{CommandName} command method PublishLocationDeleteMessage caught an exception from a listener of Location Delete event message. Error Message: {ex.Message}", EventLogEntryType.Error, 1, False)
        End Try
        Try
            MireVia.MessagingService.MessagingService.Instance.Publish(New MireVia.MessagingService.Events.DataEvents.ModifyContactEventMessage(MireVia.MessagingService.Events.DataEvents.ModifyContactEventMessage.ActionType.Update, 0, 0, 0, 0))
        Catch ex As Exception
            g_Logger.LogEvent($"{Me.CommandName} command method PublishLocationDeleteMessage caught an exception from a listener of ModifyContactEventMessage with type Update. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
        End Try
    End Sub

End Class
End Namespace
