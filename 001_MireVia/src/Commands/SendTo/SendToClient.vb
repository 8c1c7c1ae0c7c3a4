' Moves one or more contacts under a client the user chooses. The user picks the client once from
' a tree selector. Each contact row is then updated in the database and contact plugins are told
' about the change. After that the whole tree is refreshed and one update message is published per
' contact. Execute accepts a TargetedObject, a Contact model, or an enumerable of ContactModel or
' Contact, and passes each to PerformSingleSendTo or PerformEnumerableSendTo. MayExecute checks
' the EditInfo permission while CanExecute checks the ids, and cancelling the client prompt ends
' the run through an exception that Execute swallows silently.
Imports IxbeDor.Classes
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Interfaces
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Interfaces

Namespace Commands.SendTo
	Public Class SendToClient
		Inherits CommandBase
		Private ReadOnly Property LocalizationService As EvvaLin.Interfaces.Localization.ILocalizationService = Localization.LocalizationService.Instance
		Private ReadOnly Property MessageService As IMessagingService = MessagingService.MessagingService.Instance
		Private ReadOnly _db As IDb
		''' <summary>
		''' Supplies the client tree selector that PromptClientSelection shows.
		''' </summary>
		Private ReadOnly _windowOpener As MireVia.ControlCenter.IOpenWindow

		Public Sub New(ByVal db As IDb, ByVal windowOpener As MireVia.ControlCenter.IOpenWindow)
			_db = db
			_windowOpener = windowOpener
		End Sub


		Public Overrides ReadOnly Property CommandName As String
			Get
				Return "Send to Client"
			End Get			
		End Property


		Public Overrides ReadOnly Property CommandKey As Guid
			Get
				Return IxbeDor.Classes.Constants.SendToClient
			End Get
		End Property

		''' <summary>
		''' Only contact-shaped parameters qualify, and for each of them the answer is the user's
		''' EditInfo system permission; a TargetedObject of another managed type, or any other
		''' parameter, falls through to False.
		''' </summary>
		Public Overrides Function MayExecute(ByVal parameter As Object) As Boolean
			If TypeOf parameter Is IxbeDor.Classes.TargetedObject Then
				Dim targetType As EvvaLin.Interfaces.ManagedType = CType(parameter, IxbeDor.Classes.TargetedObject).TargetType
				Select Case targetType
                    Case EvvaLin.Interfaces.ManagedType.Contact
                        Return modMain.g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.EditInfo)
                End Select
			ElseIf TypeOf parameter Is IEnumerable(Of ContactModel) Then
                Return modMain.g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.EditInfo)
            ElseIf CommandHelpers.IsParameterAnAcceptableModel(parameter, CommandName, New Dictionary(Of CommandHelpers.ModelType, Boolean) From {{CommandHelpers.ModelType.Contact, True}}) Then
                Return modMain.g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.EditInfo)
            End If
			Return False
		End Function

		Public Overrides ReadOnly Property MayExecuteChanges As Boolean
			Get
				Return True
			End Get
		End Property

		''' <summary>
		''' Checks ids only, not permissions. A contact TargetedObject needs an Integer TargetId
		''' above zero, and every element of a list must have an id of at least 1, so one bad entry
		''' rejects the whole list; an empty list passes.
		''' </summary>
		Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
			If TypeOf parameter Is IxbeDor.Classes.TargetedObject Then
				Dim target As IxbeDor.Classes.TargetedObject = CType(parameter, IxbeDor.Classes.TargetedObject)
				Dim targetType As EvvaLin.Interfaces.ManagedType = target.TargetType
				Select Case targetType
					Case EvvaLin.Interfaces.ManagedType.Contact
						If TypeOf target.TargetId Is Integer AndAlso CInt(target.TargetId) > 0 Then
							Return True
						End If
				End Select
			ElseIf TypeOf parameter Is IEnumerable(Of ContactModel) Then
				For Each model As ContactModel In CType(parameter, IEnumerable(Of ContactModel))
					If model.ContactId < 1 Then
						Return False
					End If
				Next
				Return True
			ElseIf TypeOf parameter Is EvvaLin.Models.Contact Then
				Return CommandHelpers.IsModelIdValidPositiveInteger(CType(parameter, EvvaLin.Models.Contact).Id, CommandName)
			ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Contact) Then
				For Each model As EvvaLin.Models.Contact In CType(parameter, IEnumerable(Of EvvaLin.Models.Contact))
					If Not CommandHelpers.IsModelIdValidPositiveInteger(model.Id, CommandName) Then
						Return False
					End If
				Next
				Return True
			End If
			Return False
		End Function

		Public Overrides Sub Execute(ByVal parameter As Object)
			Try
				If TypeOf parameter Is IxbeDor.Classes.TargetedObject Then
                    If CType(parameter, IxbeDor.Classes.TargetedObject).TargetType = EvvaLin.Interfaces.ManagedType.Contact Then
                        PerformSingleSendTo(Convert.ToInt32(CType(parameter, IxbeDor.Classes.TargetedObject).TargetId))
                    End If

			    ElseIf TypeOf parameter Is IEnumerable(Of ContactModel) Then
                    ' Ids are projected, filtered to positive values and deduplicated, so models
                    ' with ids 5, 0, 5, 7 yield the sequence 5, 7.
                    PerformEnumerableSendTo((From ContactModel In DirectCast(parameter, IEnumerable(Of ContactModel)) Select ContactModel.ContactId).Where(Function(id) id > 0).Distinct())
                ElseIf TypeOf parameter Is EvvaLin.Models.Contact Then
			        PerformSingleSendTo(Convert.ToInt32((CType(parameter, EvvaLin.Models.Contact).Id)))
			    ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Contact) Then
                    PerformEnumerableSendTo((From [Model] In DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Contact)) Select Convert.ToInt32([Model].Id)).Where(Function(id) id > 0).Distinct())
			    Else
			        ' Unsupported parameter types throw here, and the handler below logs them as
			        ' errors.
			        Throw New ArgumentException("Unhandled argument type", "parameter")
				End If
            Catch ex As Exception
                ' PromptClientSelection signals a cancelled prompt with this message, so
                ' cancellation ends without logging. Any other failure is logged, and if it
                ' happens partway through a list, the remaining contacts are not processed.
                If ex.Message.Contains("No client selected") Then
                    Return
                End If
                modMain.g_Logger.LogEvent("Error in SendToClient Execute: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try
		End Sub

        ''' <summary>
        ''' The contact is written and the tree refreshed before the update message is published.
        ''' </summary>
        Private Sub PerformSingleSendTo(ByVal contactId As Integer)
            Dim clientId as Integer = PromptClientSelection()
            SendContactToClient(contactId, clientId)
            modUtil.FullTreeRefresh(Nothing)
            PublishUpdateMessage(contactId, clientId)
        End Sub

        ''' <summary>
        ''' One prompt serves the whole batch. contactIds is enumerated twice: first to update every
        ''' contact, then, after a single tree refresh, to publish one message per contact.
        ''' </summary>
        Private Sub PerformEnumerableSendTo(ByVal contactIds As IEnumerable(Of Integer))
            Dim clientId as Integer = PromptClientSelection()
            For Each Id As Integer In contactIds
                SendContactToClient(Id, clientId)
            Next
            modUtil.FullTreeRefresh(Nothing)
            For Each Id As Integer In contactIds
                PublishUpdateMessage(Id, clientId)
            Next
        End Sub
        
		''' <summary>
		''' Listener exceptions are caught and logged here, so a failing subscriber does not stop
		''' the messages for the remaining contacts.
		''' </summary>
		Private Sub PublishUpdateMessage(ByVal contactId As Integer, ByVal clientId As Integer)
            Try
                MessageService.Publish(New ModifyContactEventMessage(ModifyContactEventMessage.ActionType.Update, contactId, clientId, 0, 0))
            Catch ex As Exception
                modMain.g_Logger.LogEvent(CommandName & " command method " & NameOf(PublishUpdateMessage) & " caught an exception from a listener of ModifyContactEventMessage with type Update. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

		End Sub

		''' <summary>
		''' Returns the Key of the chosen client. A Nothing selection throws the "No client
		''' selected" exception that Execute treats as a cancel.
		''' </summary>
		Private Function PromptClientSelection() As Integer
			Dim selection = _windowOpener.PromptSingleClientTreeSelector("Send To Client", "Select which Client to send to")
			If selection Is Nothing Then
                Throw New Exception("No client selected")
			End If
			Return selection.Key
		End Function

		''' <summary>
		''' Public, so it can be called without the prompt, and it rejects ids below 1 before
		''' touching the database. The row's LocationID is reset to 0 together with the new
		''' ClientID. Each contact plugin then receives the fresh contact info; one plugin's failure
		''' is logged and the next plugin still runs, while the outer handler covers failures
		''' reaching the plugin list. Once the arguments pass, the result is True.
		''' </summary>
		Public Function SendContactToClient(ByVal contactId As Integer, ByVal clientId As Integer) As Boolean
            If contactId < 1 OrElse clientId < 1 Then
                Throw New ArgumentException("Arguments must be positive values.")
            End If

            _db.Execute($"UPDATE `Contacts` SET `LocationID`=0,`ClientID`={clientId} WHERE `ContactID`={contactId};", False)

            Try
                For Each objPlugin As EvvaLin.Interfaces.IContact In modMain.objPlugin.ContactPlugin
                    Try
                        objPlugin.UpdateContact(modMain.objPlugin.GetContactInfo(contactId))
                    Catch ex As Exception
                        LogEvent("Plugin Error Updating Contact. Ex: " & ex.Message)
                    End Try
                Next
            Catch ex As Exception
                LogEvent("Error getting Plugin objects. Ex: " & ex.Message)
            End Try

            Return True
        End Function
	End Class
End Namespace
