' Queues a forced remote-agent update for single computers or for whole clients, locations, groups
' and saved searches. A single computer goes straight to the messaging service endpoint. Each bulk
' handler opens one connection and passes it to AddValuesToDictionaryForItem for every item and
' then to InsertItemsIntoCommands. The first call turns an item into the computers it covers, each
' with a target version. The second writes all collected computers as rows of the Commands table
' in one statement. Because the shared dictionary is keyed by computer id, a computer reached
' through several items gets only one row.
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor.Classes
Imports EvvaLin.Interfaces
Imports EvvaLin.Models
Imports System.Text
Imports MireVia.EvvaLinConnection
Imports MireVia.ControlCenter.Classes

Namespace Commands.Computer.RemoteAgent
	Public Class ForceRemoteAgentUpdateCommand
		Inherits RemoteCommandBase

		Public Sub New(dal As IControlCenterDAL)
			MyBase.New(dal)
		End Sub

#Region "Overrides"
		Public Overrides ReadOnly Property CommandName As String = "Force Remote Agent to Update"
		Public Overrides ReadOnly Property CommandKey() As Guid = IxbeDor.Classes.Constants.ComputerForceRemoteAgentUpdateCommandGuid
		Public Overrides ReadOnly Property CommandId() As EvvaLinCommon.ManagedEnums.RemoteCommandIDs = 1

		''' <summary>
		''' A new factory is created for each command instance; each bulk handler opens its own
		''' connection from objConfig and disposes it at End Using.
		''' </summary>
		Private ReadOnly Property EvvaLinConnectionFactory As IEvvaLinConnectionFactory = New EvvaLinConnectionFactory()

		Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
			' Computer targets need no database work; the messaging service is asked directly,
			' with the Computer target type.
			MessagingServiceEnpoints.MessagingServiceEndpoints.ForceRemoteUpdate(targetId, MessagingService.Constants.TargetTypes.Computer)
		End Sub

		Protected Overrides Sub ClientPerformCommand(clients As IEnumerable(Of EvvaLin.Models.Client))
			' Empty input opens no connection and prints nothing.
			If clients.Any() Then
				Using connection = EvvaLinConnectionFactory.CreateConnection(objConfig)
					Dim computerListing As New Dictionary(Of Integer, String)()
					For Each model As EvvaLin.Models.Client In clients
						AddValuesToDictionaryForItem(computerListing, ManagedType.Client, model.Id, model.Name, connection)
					Next
					' The failure message needs a non-empty listing, so an empty listing prints
					' nothing here; in that case AddValuesToDictionaryForItem has already reported
					' on each item.
					If InsertItemsIntoCommands(computerListing, connection) Then
						LegacyConsole.WriteLine($"{CommandName} command accomplished for client{(If(clients.Count > 1, "s", ""))}: {String.Join(",", clients.Select(Function(model) model.Name))}. Computer ids included: {String.Join(",", computerListing.Keys)}")
					ElseIf computerListing.Any() Then
						LegacyConsole.WriteLine($"{CommandName} command could not be accomplished for client{(If(clients.Count > 1, "s", ""))}: {String.Join(",", clients.Select(Function(model) model.Name))}. Please see logs for more details.")
					End If
				End Using
			End If
		End Sub

		Protected Overrides Sub LocationPerformCommand(locations As IEnumerable(Of EvvaLin.Models.Location))
			If locations.Any() Then
				Using connection = EvvaLinConnectionFactory.CreateConnection(objConfig)
					Dim computerListing As New Dictionary(Of Integer, String)()
					For Each model As EvvaLin.Models.Location In locations
						AddValuesToDictionaryForItem(computerListing, ManagedType.Location, model.Id.ToString(), model.Name, connection)
					Next
					If InsertItemsIntoCommands(computerListing, connection) Then
						LegacyConsole.WriteLine($"{CommandName} command accomplished for location{(If(locations.Count > 1, "s", ""))}: {String.Join(",", locations.Select(Function(model) model.Name))}. Computer ids included: {String.Join(",", computerListing.Keys)}")
					ElseIf computerListing.Any() Then
						LegacyConsole.WriteLine($"{CommandName} command could not be accomplished for location{(If(locations.Count > 1, "s", ""))}: {String.Join(",", locations.Select(Function(model) model.Name))}. Please see logs for more details.")
					End If
				End Using
			End If
		End Sub

		Protected Overrides Sub GroupPerformCommand(groups As IEnumerable(Of [Group]))
			If groups.Any() Then
				Using connection = EvvaLinConnectionFactory.CreateConnection(objConfig)
					Dim computerListing As New Dictionary(Of Integer, String)()
					For Each model As [Group] In groups
						AddValuesToDictionaryForItem(computerListing, ManagedType.Group, model.Id, model.Name, connection)
					Next
					If InsertItemsIntoCommands(computerListing, connection) Then
						LegacyConsole.WriteLine($"{CommandName} command accomplished for group{(If(groups.Count > 1, "s", ""))}: {String.Join(",", groups.Select(Function(model) model.Name))}. Computer ids included: {String.Join(",", computerListing.Keys)}")
					ElseIf computerListing.Any() Then
						LegacyConsole.WriteLine($"{CommandName} command could not be accomplished for group{(If(groups.Count > 1, "s", ""))}: {String.Join(",", groups.Select(Function(model) model.Name))}. Please see logs for more details.")
					End If
				End Using
			End If
		End Sub

		Protected Overrides Sub SearchPerformCommand(searches As IEnumerable(Of Search))
			If searches.Any() Then
				Using connection = EvvaLinConnectionFactory.CreateConnection(objConfig)
					Dim computerListing As New Dictionary(Of Integer, String)()
					For Each model As Search In searches
						AddValuesToDictionaryForItem(computerListing, ManagedType.Search, model.Id, model.Name, connection)
					Next
					If InsertItemsIntoCommands(computerListing, connection) Then
						LegacyConsole.WriteLine($"{CommandName} command accomplished for search{(If(searches.Count > 1, "es", ""))}: {String.Join(",", searches.Select(Function(model) model.Name))}. Computer ids included: {String.Join(",", computerListing.Keys)}")
					ElseIf computerListing.Any() Then
						LegacyConsole.WriteLine($"{CommandName} command could not be accomplished for search{(If(searches.Count > 1, "es", ""))}: {String.Join(",", searches.Select(Function(model) model.Name))}. Please see logs for more details.")
					End If
				End Using
			End If
		End Sub
#End Region

#Region "Private Methods"
		''' <summary>
		''' Builds a query for the item type that returns the item's computers, joined to UserSec so
		''' only those linked to the current user are returned. Each row also carries a version
		''' text: Windows computers get Config's MajorVersion and MinorVersion joined by a dot
		''' (major 12, minor 3 gives "12.3"), darwin gets MacClientVersion, linux gets
		''' LinuxClientVersion, and any other OS gets 'Unknown Version'. Usable rows are added to
		''' listing.
		''' </summary>
		Private Sub AddValuesToDictionaryForItem(listing As Dictionary(Of Integer, String), itemType As ManagedType, modelId As String, modelName As String, connection As IEvvaLinConnection)
			Dim command As String = ""
			Dim numericModelId As Integer
			' If the id does not parse, numericModelId stays 0; the query is still built, but it
			' is not run because of the check below.
			Dim isModelIdValid As Boolean = Integer.TryParse(modelId, numericModelId)
			If itemType = ManagedType.Client Then
				command = $"SELECT `Computers`.`ComputerId`, IF(`OS` LIKE '%windows%', CONCAT((SELECT DISTINCT `MajorVersion` FROM `Config`), '.', (SELECT DISTINCT `MinorVersion` FROM `Config`)), IF(`OS` LIKE '%darwin%', (SELECT DISTINCT `MacClientVersion` FROM `Config`), IF (`OS` LIKE '%linux%', (SELECT DISTINCT `LinuxClientVersion` FROM `Config`), 'Unknown Version'))) AS OperatingSystem FROM `Computers` JOIN `UserSec` ON `UserSec`.`ComputerId` = `Computers`.`ComputerId` AND `UserSec`.`UserId` = {g_Permissions.User.UserID} WHERE `Computers`.`ClientID` = {numericModelId};"
			ElseIf itemType = ManagedType.Location Then
				command = $"SELECT `Computers`.`ComputerId`, IF(`OS` LIKE '%windows%', CONCAT((SELECT DISTINCT `MajorVersion` FROM `Config`), '.', (SELECT DISTINCT `MinorVersion` FROM `Config`)), IF(`OS` LIKE '%darwin%', (SELECT DISTINCT `MacClientVersion` FROM `Config`), IF (`OS` LIKE '%linux%', (SELECT DISTINCT `LinuxClientVersion` FROM `Config`), 'Unknown Version'))) AS OperatingSystem FROM `Computers` JOIN `UserSec` ON `UserSec`.`ComputerId` = `Computers`.`ComputerId` AND `UserSec`.`UserId` = {g_Permissions.User.UserID} WHERE `Computers`.`LocationId` = {numericModelId};"
			ElseIf itemType = ManagedType.Group Then
				command = $"SELECT `Computers`.`ComputerId`, IF(`OS` LIKE '%windows%', CONCAT((SELECT DISTINCT `MajorVersion` FROM `Config`), '.', (SELECT DISTINCT `MinorVersion` FROM `Config`)), IF(`OS` LIKE '%darwin%', (SELECT DISTINCT `MacClientVersion` FROM `Config`), IF (`OS` LIKE '%linux%', (SELECT DISTINCT `LinuxClientVersion` FROM `Config`), 'Unknown Version'))) AS OperatingSystem FROM `Computers` JOIN `UserSec` ON `UserSec`.`ComputerId` = `Computers`.`ComputerId` AND `UserSec`.`UserId` = {g_Permissions.User.UserID} WHERE `Computers`.`ComputerId` IN (SELECT DISTINCT `SubgroupwChildren`.`ComputerId` FROM `SubgroupwChildren` WHERE `GroupId` = {numericModelId});"
			ElseIf itemType = ManagedType.Search Then
				command = $"SELECT `Computers`.`ComputerId`, IF(`OS` LIKE '%windows%', CONCAT((SELECT DISTINCT `MajorVersion` FROM `Config`), '.', (SELECT DISTINCT `MinorVersion` FROM `Config`)), IF(`OS` LIKE '%darwin%', (SELECT DISTINCT `MacClientVersion` FROM `Config`), IF (`OS` LIKE '%linux%', (SELECT DISTINCT `LinuxClientVersion` FROM `Config`), 'Unknown Version'))) AS OperatingSystem FROM `Computers` JOIN `UserSec` ON `UserSec`.`ComputerId` = `Computers`.`ComputerId` AND `UserSec`.`UserId` = {g_Permissions.User.UserID} WHERE `Computers`.`ComputerId` IN (SELECT DISTINCT `Searches`.`ComputerId` FROM `Searches` WHERE `SearchId` = {numericModelId});"
			Else
				' An unrecognised type is thrown before the Try block, so it reaches the caller
				' rather than being logged here.
				Throw New ArgumentException($"Invalid managed type passed into AddValuesForItems in {CommandName} command.")
			End If
			If Not isModelIdValid Then
				' A bad id is only logged, at Information level, and the item is skipped without
				' any console message.
				g_Logger.LogEvent($"Error getting values for AddValuesForItem in {CommandName} command. Message: Invalid id '{modelId}'.", EventLogEntryType.Information, 1, False)
				Return
			End If
			Try
				Using ds As DataSet = connection.ExecuteQuery(command)
					' When the result is empty, the method returns before the "no computers"
					' message below is printed.
					If IsDataSetEmpty(ds) Then
						Return
					End If
					Dim dataAdded As Boolean = False
					For Each row As DataRow In ds.Tables(0).Rows
						' A database NULL becomes an empty string through ToString, so this check
						' catches it; rows without a usable version are reported and left out of
						' listing.
						If row(1) Is Nothing OrElse String.IsNullOrEmpty(row(1).ToString()) OrElse row(1).ToString() = "Unknown Version" Then
							LegacyConsole.WriteLine($"Cannot perform {CommandName} command for computer {row(0)} as the system is unable to ascertain the correct version to upgrade to.")
						Else
							Dim computerId As Integer = Convert.ToInt32(row(0).ToString())
							' A computer already collected through an earlier item keeps its first
							' version. It still sets dataAdded for this item.
							dataAdded = True
							If listing.ContainsKey(computerId) Then
								Continue For
							End If
							listing.Add(computerId, row(1).ToString())
						End If
					Next
					' This is printed only when every returned row was skipped for having no
					' usable version.
					If Not dataAdded Then
						LegacyConsole.WriteLine($"{CommandName} command cannot be accomplished for {[Enum].GetName(GetType(ManagedType), itemType)} '{modelName}' ({modelId}), as no computers were able to have the command sent to the agent.")
					End If
				End Using
			Catch ex As Exception
				' Entries added to listing before the failure stay there, and the caller carries
				' on with the next item.
				g_Logger.LogEvent($"Error getting values for AddValuesForItem in {CommandName} command. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
				LegacyConsole.WriteLine($"{CommandName} command could not be accomplished for {[Enum].GetName(GetType(ManagedType), itemType)} '{modelName}' ({modelId}). Please see logs for more details.")
			End Try
		End Sub

		Public Function InsertItemsIntoCommands(computersListing As Dictionary(Of Integer, String), connection As IEvvaLinConnection) As Boolean
			Try
				' An empty listing returns False without using the database.
				If Not computersListing.Any() Then
					Return False
				End If
				Dim query As New ParameterizedQuery()
				Dim parameters As New List(Of IQueryParameter)()
				Dim sb As New StringBuilder("INSERT IGNORE INTO `Commands` (`Command`,`Parameters`,`ComputerId`) VALUES ")
				For Each item As KeyValuePair(Of Integer, String) In computersListing
					parameters.Add(New QueryParameter($"@args{item.Key}", item.Value))
					sb.Append($"({Convert.ToInt32(CommandId())}, {$"@args{item.Key}"}, {item.Key}),")
				Next
				' This drops the trailing comma left by the loop.
				query.Query = sb.Remove(sb.Length - 1, 1).ToString()
				query.Parameters = parameters
				connection.ExecuteNonQuery(query)
				Return True
			Catch ex As Exception
				' Failures are logged at Information level and reported to the caller only as
				' False.
				g_Logger.LogEvent($"Unable to perform {CommandName} command. Failed to insert commands into the Commands table. Message: {ex.Message}", EventLogEntryType.Information, 1, False)
			End Try
			Return False
		End Function
#End Region
	End Class
End Namespace
