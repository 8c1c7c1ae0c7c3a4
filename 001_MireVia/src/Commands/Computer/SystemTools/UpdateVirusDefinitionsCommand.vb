' Queues a virus-definition update either for one computer or for every permitted computer under
' the selected clients, locations, groups or searches. For one computer, it looks up the scanner's
' update command and sends it through the messaging service endpoint. For each kind of collection,
' one connection is opened. AddValuesToDictionaryForItem then fills a dictionary that maps
' computer id to command parameter, and InsertItemsIntoCommands writes every entry into the
' Commands table in one insert. The dictionary keys decide which computers get the command, and
' the result is reported on the console.
Imports System.Data
Imports EvvaLin.Models
Imports EvvaLin.Repositories
Imports EvvaLin.Interfaces
Imports MireVia.Classes.ContextMenuHelper.Classes
Imports MireVia.MessagingService
Imports EvvaLinCommon
Imports MireVia.ControlCenter
Imports MireVia.ControlCenter.Classes
Imports System.Text

Namespace Commands.Computer.SystemTools
	Partial Public Class UpdateVirusDefinitionsCommand
		Inherits RemoteCommandBase
		Public Sub New(dal As IControlCenterDAL)
			MyBase.New(dal)
			' The factory is created here, and each collection handler uses it with objConfig to
			' open its own connection.
			_evvaLinConnectionFactory = New MireVia.EvvaLinConnection.EvvaLinConnectionFactory()
		End Sub

		Public Overrides ReadOnly Property CommandKey As Guid
			Get
				Return IxbeDor.Classes.Constants.ComputerUpdateVirusDefsCommandGuid
			End Get
		End Property

		Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
			Get
				Return EvvaLinCommon.ManagedEnums.RemoteCommandIDs.UpdateVirusDefs
			End Get
		End Property

		Public Overrides ReadOnly Property CommandName As String
			Get
				Return "Update Virus Definitions"
			End Get
		End Property

		Private ReadOnly Property EvvaLinConnectionFactory As IEvvaLinConnectionFactory
			Get
				Return _evvaLinConnectionFactory
			End Get
		End Property

		Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
			Try
				' The lookup needs the computer to have a scanner id above zero and a matching
				' VirusScanners row. If either is missing, the returned info keeps its default id.
				Dim vDefInfo As VirusDefinitionInfo = GetVirusDefinitionInfo(targetId)

				If vDefInfo.VirusDefinitionId = 0 Then
					g_Logger.LogEvent($"No Support Virus Scanners Installed For Computer {targetId}", EventLogEntryType.Warning)
					LegacyConsole.WriteLine($"No Support Virus Scanners Installed For Computer {targetId}")
					Return
				End If

				' Only commands longer than one character are sent. An empty or one-character
				' UpdateCMD is treated as unsupported.
				If vDefInfo.UpdateCommand.Length > 1 Then
					MessagingServiceEnpoints.MessagingServiceEndpoints.UpdateVirusDefs(targetId, MessagingService.Constants.TargetTypes.Computer, vDefInfo.UpdateCommand)
				Else
					g_Logger.LogEvent("Command line definition update not supported by this Virus Scanner.", EventLogEntryType.Warning)
					LegacyConsole.WriteLine("Command line definition update not supported by this Virus Scanner.")
				End If
			Catch ex As Exception
				' Any failure is logged and the method returns. Nothing is rethrown to the caller.
				g_Logger.LogEvent($"Error performing {CommandName} command for computer id {targetId}: {ex.Message}", EventLogEntryType.Error)
				Exit Sub
			End Try
		End Sub

		Protected Overrides Sub ClientPerformCommand(clients As IEnumerable(Of EvvaLin.Models.Client))
			' Empty input returns before any connection is opened. Otherwise a single connection
			' serves every lookup and the final insert.
			If Not clients.Any() Then
				Return
			End If
			Using conn As IEvvaLinConnection = EvvaLinConnectionFactory.CreateConnection(objConfig)
				Dim computerIdsDic As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String)()
				For Each model In clients
					AddValuesToDictionaryForItem(computerIdsDic, ManagedType.Client, model.Id, model.Name, conn)
				Next

				' This returns False both when nothing was collected and when the insert fails.
				' The message below appears only when entries existed, because empty cases were
				' already reported item by item.
				If InsertItemsIntoCommands(computerIdsDic, conn) Then
					' The success text lists every client name, including clients that added no
					' computers.
					LegacyConsole.WriteLine(String.Format(
						"{0} command accomplished for client{1}: {2}. Computer ids included: {3}",
						CommandName,
						If(clients.Count > 1, "s", ""),
						String.Join(",", clients.[Select](Function(model) model.Name)),
						String.Join(",", computerIdsDic.Keys)))
					Return
				End If

				If computerIdsDic.Any() Then
					LegacyConsole.WriteLine(String.Format(
						"{0} command could not be accomplished for client{1}: {2}. Please see logs for more details.",
						CommandName,
						If(clients.Count > 1, "s", ""),
						String.Join(",", clients.[Select](Function(model) model.Name))))
				End If

			End Using
		End Sub

		Protected Overrides Sub LocationPerformCommand(locations As IEnumerable(Of EvvaLin.Models.Location))
			If Not locations.Any() Then
				Return
			End If

			Using conn As IEvvaLinConnection = EvvaLinConnectionFactory.CreateConnection(objConfig)
				Dim computerIdsDic As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String)()
				For Each model In locations
					' The location Id is turned into text explicitly. The helper takes the id as a
					' string and parses it itself.
					AddValuesToDictionaryForItem(computerIdsDic, ManagedType.Location, model.Id.ToString(), model.Name, conn)
				Next

				If InsertItemsIntoCommands(computerIdsDic, conn) Then
					LegacyConsole.WriteLine(String.Format(
						"{0} command accomplished for location{1}: {2}. Computer ids included: {3}",
						CommandName,
						If(locations.Count > 1, "s", ""),
						String.Join(",", locations.[Select](Function(model) model.Name)),
						String.Join(",", computerIdsDic.Keys)))
					Return
				End If

				If computerIdsDic.Any() Then
					LegacyConsole.WriteLine(String.Format(
						"{0} command could not be accomplished for location{1}: {2}. Please see logs for more details.",
						CommandName,
						If(locations.Count > 1, "s", ""),
						String.Join(",", locations.[Select](Function(model) model.Name))))
				End If

			End Using
		End Sub

		''' <summary>
		''' Same flow as the client handler, except that computers come from the group's computer
		''' lookup.
		''' </summary>
		Protected Overrides Sub GroupPerformCommand(groups As IEnumerable(Of EvvaLin.Models.Group))
			If Not groups.Any() Then
				Return
			End If

			Using conn As IEvvaLinConnection = EvvaLinConnectionFactory.CreateConnection(objConfig)
				Dim computerIdsDic As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String)()
				For Each model In groups
					AddValuesToDictionaryForItem(computerIdsDic, ManagedType.Group, model.Id, model.Name, conn)
				Next

				If InsertItemsIntoCommands(computerIdsDic, conn) Then
					LegacyConsole.WriteLine(String.Format(
						"{0} command accomplished for group{1}: {2}. Computer ids included: {3}",
						CommandName,
						If(groups.Count > 1, "s", ""),
						String.Join(",", groups.[Select](Function(model) model.Name)),
						String.Join(",", computerIdsDic.Keys)))
					Return
				End If

				If computerIdsDic.Any() Then
					LegacyConsole.WriteLine(String.Format(
						"{0} command could not be accomplished for group{1}: {2}. Please see logs for more details.",
						CommandName,
						If(groups.Count > 1, "s", ""),
						String.Join(",", groups.[Select](Function(model) model.Name))))
				End If

			End Using
		End Sub

		''' <summary>
		''' Same flow as the client handler. The plural suffix here is "es", giving "searches".
		''' </summary>
		Protected Overrides Sub SearchPerformCommand(searches As IEnumerable(Of EvvaLin.Models.Search))
			If Not searches.Any() Then
				Return
			End If

			Using conn As IEvvaLinConnection = EvvaLinConnectionFactory.CreateConnection(objConfig)
				Dim computerIdsDic As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String)()
				For Each model In searches
					AddValuesToDictionaryForItem(computerIdsDic, ManagedType.Search, model.Id, model.Name, conn)
				Next

				If InsertItemsIntoCommands(computerIdsDic, conn) Then
					LegacyConsole.WriteLine(String.Format(
						"{0} command accomplished for search{1}: {2}. Computer ids included: {3}",
						CommandName,
						If(searches.Count > 1, "es", ""),
						String.Join(",", searches.[Select](Function(model) model.Name)),
						String.Join(",", computerIdsDic.Keys)))
					Return
				End If

				If computerIdsDic.Any() Then
					LegacyConsole.WriteLine(String.Format(
						"{0} command could not be accomplished for search{1}: {2}. Please see logs for more details.",
						CommandName,
						If(searches.Count > 1, "es", ""),
						String.Join(",", searches.[Select](Function(model) model.Name))))
				End If

			End Using
		End Sub
		
		''' <summary>
		''' Builds one of four queries by item type. Each query joins UserSec on the current user's
		''' id, so only computers the user has a row for are returned. The LEFT JOIN keeps computers
		''' that have no scanner row, so they can be reported below. The resulting columns are 0
		''' ComputerId, 1 VirusScanner and 2 UpdateCMD.
		''' </summary>
		Private Sub AddValuesToDictionaryForItem(listing As Dictionary(Of Integer, String), itemType As ManagedType, modelId As String, modelName As String, connection As IEvvaLinConnection)
			Dim query As String = ""
			If itemType = ManagedType.Client Then
				query =
					$"SELECT  `Computers`.`ComputerId`, `VirusScanner`, `UpdateCMD` FROM `Computers` LEFT JOIN `VirusScanners` ON `VirusScanners`.`VScanID` = `Computers`.`VirusScanner` JOIN `UserSec` ON `Computers`.`ComputerId` = `UserSec`.`ComputerId` AND `UserSec`.`UserId` = {g_Permissions.User.UserID} WHERE `Computers`.`ClientId` = {modelId}"
			ElseIf itemType = ManagedType.Location Then
				query =
					$"SELECT  `Computers`.`ComputerId`, `VirusScanner`, `UpdateCMD` FROM `Computers` LEFT JOIN `VirusScanners` ON `VirusScanners`.`VScanID` = `Computers`.`VirusScanner` JOIN `UserSec` ON `Computers`.`ComputerId` = `UserSec`.`ComputerId` AND `UserSec`.`UserId` = {g_Permissions.User.UserID} WHERE `Computers`.`LocationId` = {modelId}"
			ElseIf itemType = ManagedType.Group Then
				query =
					$"SELECT `Computers`.`ComputerId`, `VirusScanner`, `UpdateCMD` FROM `Computers` LEFT JOIN `VirusScanners` ON `VirusScanners`.`VScanID` = `Computers`.`VirusScanner` JOIN `UserSec` ON `Computers`.`ComputerId` = `UserSec`.`ComputerId` AND `UserSec`.`UserId` = {g_Permissions.User.UserID} WHERE `Computers`.`ComputerId` IN (SELECT `SubgroupwChildren`.`ComputerId` FROM `SubgroupwChildren` WHERE `GroupId` = {modelId})"
			ElseIf itemType = ManagedType.Search Then
				query =
					$"SELECT `Computers`.`ComputerId`, `VirusScanner`, `UpdateCMD` FROM `Computers` LEFT JOIN `VirusScanners` ON `VirusScanners`.`VScanID` = `Computers`.`VirusScanner` JOIN `UserSec` ON `Computers`.`ComputerId` = `UserSec`.`ComputerId` AND `UserSec`.`UserId` = {g_Permissions.User.UserID} WHERE `Computers`.`ComputerId` IN (SELECT DISTINCT `Searches`.`ComputerId` FROM `Searches` WHERE `SearchId` = {modelId})"
			Else
				' This is thrown before the Try block, so it reaches the PerformCommand caller
				' instead of being logged here.
				Throw New ArgumentException($"Invalid managed type passed into AddValuesForItems in {CommandName} command.")
			End If
			Dim numericModelId As Long
			' An id that is not numeric is logged, and nothing is added for this item. The query
			' built above is never run in that case.
			If Not Long.TryParse(modelId, numericModelId) Then
				g_Logger.LogEvent($"Invalid id passed into AddValuesForItem in {CommandName} command.", EventLogEntryType.Warning)
				Return
			End If
			Try
				Using ds As DataSet = connection.ExecuteQuery(query)
					' An empty result returns without printing the "no computers" message below.
					If IsDataSetEmpty(ds) Then
						Return
					End If
					Dim addedNewComputer = False
					For Each row As DataRow In ds.Tables(0).Rows
						' A null value, an empty value or "0" in VirusScanner means no scanner,
						' and the computer is skipped.
						If row(1) Is Nothing OrElse String.IsNullOrEmpty(row(1).ToString()) OrElse row(1).ToString() = "0" Then
							LegacyConsole.WriteLine(String.Format("No support virus scanners installed For Computer {0}", row(0)))
							Continue For
						End If
						' A computer that has a scanner but no update command is skipped as well.
						If row(2) Is Nothing OrElse String.IsNullOrEmpty(row(2).ToString()) Then
							LegacyConsole.WriteLine(String.Format("Command line virus definition updating is not supported by the virus scanner for Computer {0}.", row(0)))
							Continue For
						End If
						Dim computerId As Integer = Convert.ToInt32(row(0).ToString())
						' The first item that lists a computer wins. addedNewComputer also counts
						' computers already added by an earlier item.
						If listing.ContainsKey(computerId) = False Then
							' The stored parameter is the update command with "CMD!!!/C " in
							' front. For example, UpdateCMD "upd.exe /q" becomes "CMD!!!/C upd.exe
							' /q".
							listing.Add(computerId, $"CMD!!!/C {row(2)}")
						End If
						addedNewComputer = True
					Next
					' This is printed only when no row of this item passed both checks above.
					If addedNewComputer = False Then
						LegacyConsole.WriteLine($"{CommandName} command cannot be accomplished for {System.[Enum].GetName(GetType(ManagedType), itemType)} '{modelName}' ({modelId}), as no computers have virus scanners installed.")
					End If
				End Using
			Catch ex As Exception
				' Errors are logged and swallowed, so the remaining items are still processed.
				g_Logger.LogEvent($"Error getting values for AddValuesForItem in {CommandName} command. Message: {ex.Message}", EventLogEntryType.Error)
				LegacyConsole.WriteLine($"{CommandName} command could not be accomplished for {System.[Enum].GetName(GetType(ManagedType), itemType)} '{modelName}' ({modelId}). Please see logs for more details.")
			End Try
		End Sub
		Public Function InsertItemsIntoCommands(computersListing As Dictionary(Of Integer, String), connection As IEvvaLinConnection) As Boolean
			Try
				If Not computersListing.Any() Then
					Return False
				End If
				Dim sqlQuery = New ParameterizedQuery()
				Dim parameterList As List(Of IQueryParameter) = New List(Of IQueryParameter)()
				Dim builder As StringBuilder = New StringBuilder("INSERT IGNORE INTO `Commands` (`Command`,`Parameters`,`ComputerId`) VALUES ")
				For Each keyValuePair In computersListing
					parameterList.Add(New QueryParameter($"@args{keyValuePair.Key}", keyValuePair.Value))
					builder.Append($"({Convert.ToInt32(CommandId)}, {$"@args{keyValuePair.Key}"}, {keyValuePair.Key}),")
				Next
				' Drops the trailing comma. At least one tuple exists here because the empty case
				' returned earlier.
				sqlQuery.Query = builder.Remove(builder.Length - 1, 1).ToString()
				sqlQuery.Parameters = parameterList
				connection.ExecuteNonQuery(sqlQuery)
				Return True
			Catch ex As Exception
				g_Logger.LogEvent($"Unable to perform {CommandName} command. Failed to insert commands into the Commands table. Message: {ex.Message}", EventLogEntryType.Information)
				Return False
			End Try
		End Function

		Private Function GetVirusDefinitionInfo(computerId As Integer) As VirusDefinitionInfo
			Dim vDefInfo As New VirusDefinitionInfo()

			Dim sql =
				$"SELECT VirusScanner,UpdateCMD FROM Computers JOIN VirusScanners ON VirusScanners.VScanID=Computers.VirusScanner WHERE VirusScanner>0 AND ComputerId= {computerId} LIMIT 1;"

			' The result is a hashtable keyed by column name. With no matching row it has no
			' "VirusScanner" key, so the info is returned unchanged.
			Dim ht As Hashtable = objdbCMD.GetValuesTable(sql, False, False)

			If ht IsNot Nothing AndAlso ht.ContainsKey("VirusScanner") Then
				' A value that does not parse leaves the id at 0, and ComputerPerformCommand then
				' reports that no scanner is installed.
				Integer.TryParse(ht("VirusScanner").ToString(), vDefInfo.VirusDefinitionId)
				vDefInfo.UpdateCommand = ht("UpdateCMD").ToString()
			End If
			Return vDefInfo
		End Function

	End Class
End Namespace
