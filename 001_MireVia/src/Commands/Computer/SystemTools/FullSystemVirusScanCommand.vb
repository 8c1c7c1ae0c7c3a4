Imports DevExpress.Xpf.Core.ServerMode
Imports EvvaLin.Controls
Imports EvvaLin.Data
Imports EvvaLin.Interfaces
Imports EvvaLin.Models
Imports EvvaLinCommon
Imports MireVia.Classes.ContextMenuHelper.Classes
Imports MireVia.Commands.MessagingServiceEnpoints
Imports MireVia.ControlCenter.Classes
Imports MireVia.Data
Imports MireVia.EvvaLinConnection
Imports MireVia.MessagingService

Namespace Commands.Computer.SystemTools
    ''' <summary>
    ''' Queues a full antivirus scan. A single computer is sent straight to the messaging service.
    ''' Clients, locations, groups and searches become rows in the Commands table, written with one
    ''' connection per call.
    ''' </summary>
    Public Class FullSystemVirusScanCommand
        Inherits RemoteCommandBase

        ''' <summary>
        ''' Each command instance owns one factory. Every batch method opens a fresh connection from
        ''' it with objConfig and closes it when its Using block ends, including on an early Return.
        ''' </summary>
        Private ReadOnly _evvaLinConnectionFactory As IEvvaLinConnectionFactory = New MireVia.EvvaLinConnection.EvvaLinConnectionFactory

        ''' <summary>
        ''' The integer value of this enum member is written into the Command column of every row
        ''' that InsertItemsIntoCommands builds.
        ''' </summary>
        Public Overrides ReadOnly Property CommandId As ManagedEnums.RemoteCommandIDs
            Get
                Return ManagedEnums.RemoteCommandIDs.FullSystemVirusScan
            End Get
        End Property

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Full System Virus Scan"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ComputerFullSystemVirusScanCommandGuid
            End Get
        End Property

        Private ReadOnly Property EvvaLinConnectionFactory As IEvvaLinConnectionFactory
            Get
                Return _evvaLinConnectionFactory
            End Get
        End Property

        ''' <summary>
        ''' The DAL goes to the base constructor and is then also assigned to the dal field.
        ''' </summary>
        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
            Me.dal = dal
        End Sub

#Region "Overrides"

        ''' <summary>
        ''' Handles one computer directly. It reads the scanner through objdbCMD, not through a
        ''' factory connection, and passes ProgLocation and the raw template to the messaging
        ''' service. Unlike the batch paths, it builds no CMD string and does not replace %p.
        ''' </summary>
        Protected Overrides Sub ComputerPerformCommand(ByVal targetId As Integer)
            Try
                Dim info As VirusDefinitionInfo = GetVirusDefinitionInfo(targetId)
                ' VirusDefinitionId stays 0 when no scanner row matches. A template of one
                ' character or none is treated as unsupported. Exceptions are only logged and are
                ' never written to the console.
                If info.VirusDefinitionId = 0 Then
                    g_Logger.LogEvent(String.Format("No Support Virus Scanners Installed For Computer {0}", targetId), EventLogEntryType.Warning, 1, False)
                    MireVia.ControlCenter.Classes.LegacyConsole.WriteLine(String.Format("No Support Virus Scanners Installed For Computer {0}", targetId))
                ElseIf info.ScanTemplate.Length > 1 Then
                    ' The template is sent unchanged, so any %p placeholder reaches the messaging
                    ' service as is.
                    MessagingServiceEndpoints.FullSystemVirusScan(targetId, MireVia.MessagingService.Constants.TargetTypes.Computer, info.ScanCommand, info.ScanTemplate)
                Else
                    g_Logger.LogEvent("Command Line Scanning not Supported by this Virus Scanner.", EventLogEntryType.Warning, 1, False)
                    MireVia.ControlCenter.Classes.LegacyConsole.WriteLine("Command Line Scanning not Supported by this Virus Scanner.")
                End If
            Catch ex As Exception
                ' The exception is only logged, and the method returns normally, so the caller
                ' gets no sign that the command failed.
                g_Logger.LogEvent(String.Format("Error performing {0} command for computer id {1}: {2}", CommandName, targetId, ex.Message), EventLogEntryType.Error, 1, False)
            End Try

        End Sub

        ''' <summary>
        ''' Every selected client feeds one dictionary keyed by computer id, so a computer reached
        ''' through several clients is queued once, and all of them go into a single insert.
        ''' </summary>
        Protected Overrides Sub ClientPerformCommand(ByVal clients As IEnumerable(Of EvvaLin.Models.Client))
            ' The sequence is enumerated several times: Any, the loop, Count and Select. Returning
            ' here on empty input means no connection is opened.
            If Not clients.Any Then Return
            ' One connection serves every per-client query and the final insert, so all work for
            ' this call shares it.
            Using connection As IEvvaLinConnection = EvvaLinConnectionFactory.CreateConnection(objConfig)
                Dim computersListing As New Dictionary(Of Int32, String)
                For Each model As EvvaLin.Models.Client In clients
                    AddValuesToDictionaryForItem(computersListing, ManagedType.Client, model.Id, model.Name, connection)
                Next
                If InsertItemsIntoCommands(computersListing, connection) Then
                    ' For example, clients A and B reaching computers 12 and 40 print "Full System
                    ' Virus Scan command accomplished for clients: A,B. Computer ids included:
                    ' 12,40".
                    MireVia.ControlCenter.Classes.LegacyConsole.WriteLine(String.Format("{0} command accomplished for client{1}: {2}. Computer ids included: {3}", CommandName, If(clients.Count > 1, "s", ""), String.Join(",", clients.Select(Function(model) model.Name)), String.Join(Of Integer)(",", computersListing.Keys)))
                    Return
                End If
                ' InsertItemsIntoCommands returns False both for an empty listing and for a failed
                ' insert. An empty listing means each item already wrote its own console message,
                ' so the failure line is only shown when computers were found but the insert
                ' failed.
                If Not computersListing.Any Then Return
                ' Every selected client name is listed here, including clients that contributed no
                ' computers.
                MireVia.ControlCenter.Classes.LegacyConsole.WriteLine(String.Format("{0} command could not be accomplished for client{1}: {2}. Please see logs for more details.", CommandName, If(clients.Count > 1, "s", ""), String.Join(",", clients.Select(Function(model) model.Name))))
            End Using
        End Sub

        ''' <summary>
        ''' Follows the client flow exactly. Exit Sub and Return behave the same in a Sub.
        ''' </summary>
        Protected Overrides Sub LocationPerformCommand(ByVal locations As IEnumerable(Of EvvaLin.Models.Location))
            If Not locations.Any Then Exit Sub
            Using connection As IEvvaLinConnection = EvvaLinConnectionFactory.CreateConnection(objConfig)
                Dim computersListing As New Dictionary(Of Int32, String)
                For Each model As EvvaLin.Models.Location In locations
                    ' The id parameter is a String that is parsed back to an Integer, so the id is
                    ' passed as text here.
                    AddValuesToDictionaryForItem(computersListing, ManagedType.Location, model.Id.ToString, model.Name, connection)
                Next
                ' Success is reported only when the single insert for all locations ran without an
                ' exception.
                If InsertItemsIntoCommands(computersListing, connection) Then
                    MireVia.ControlCenter.Classes.LegacyConsole.WriteLine(String.Format("{0} command accomplished for location{1}: {2}. Computer ids included: {3}", CommandName, If(locations.Count > 1, "s", ""), String.Join(",", locations.Select(Function(model) model.Name)), String.Join(Of Integer)(",", computersListing.Keys)))
                    Return
                End If
                If Not computersListing.Any Then Return
                MireVia.ControlCenter.Classes.LegacyConsole.WriteLine(String.Format("{0} command could not be accomplished for location{1}: {2}. Please see logs for more details.", CommandName, If(locations.Count > 1, "s", ""), String.Join(",", locations.Select(Function(model) model.Name))))
            End Using
        End Sub

        Protected Overrides Sub GroupPerformCommand(ByVal groups As IEnumerable(Of Group))

            ' An empty selection returns before the factory creates a connection.
            If Not groups.Any Then Return
            Using connection As IEvvaLinConnection = EvvaLinConnectionFactory.CreateConnection(objConfig)
                Dim computersListing As New Dictionary(Of Int32, String)
                For Each model As Group In groups
                    ' Groups resolve their computers through SubgroupwChildren, so the dictionary
                    ' again removes computers shared by several groups.
                    AddValuesToDictionaryForItem(computersListing, ManagedType.Group, model.Id, model.Name, connection)
                Next
                ' A False here after the loop means either that no group yielded a computer or
                ' that the insert threw.
                If InsertItemsIntoCommands(computersListing, connection) Then
                    MireVia.ControlCenter.Classes.LegacyConsole.WriteLine(String.Format("{0} command accomplished for group{1}: {2}. Computer ids included: {3}", CommandName, If(groups.Count > 1, "s", ""), String.Join(",", groups.Select(Function(model) model.Name)), String.Join(Of Integer)(",", computersListing.Keys)))
                    Return
                End If
                If Not computersListing.Any Then Return
                MireVia.ControlCenter.Classes.LegacyConsole.WriteLine(String.Format("{0} command could not be accomplished for group{1}: {2}. Please see logs for more details.", CommandName, If(groups.Count > 1, "s", ""), String.Join(",", groups.Select(Function(model) model.Name))))
            End Using
        End Sub

        Protected Overrides Sub SearchPerformCommand(ByVal searches As IEnumerable(Of Search))
            If Not searches.Any Then Return
            Using connection As IEvvaLinConnection = EvvaLinConnectionFactory.CreateConnection(objConfig)
                Dim computersListing As New Dictionary(Of Int32, String)
                ' A computer found by more than one search is added once, by the first search that
                ' reaches it.
                For Each model As Search In searches
                    AddValuesToDictionaryForItem(computersListing, ManagedType.Search, model.Id, model.Name, connection)
                Next
                If InsertItemsIntoCommands(computersListing, connection) Then
                    ' Searches take the plural "es", not "s".
                    MireVia.ControlCenter.Classes.LegacyConsole.WriteLine(String.Format("{0} command accomplished for search{1}: {2}. Computer ids included: {3}", CommandName, If(searches.Count > 1, "es", ""), String.Join(",", searches.Select(Function(model) model.Name)), String.Join(Of Integer)(",", computersListing.Keys)))
                    Return
                End If
                If Not computersListing.Any Then Return
                MireVia.ControlCenter.Classes.LegacyConsole.WriteLine(String.Format("{0} command could not be accomplished for search{1}: {2}. Please see logs for more details.", CommandName, If(searches.Count > 1, "es", ""), String.Join(",", searches.Select(Function(model) model.Name))))
            End Using

        End Sub
#End Region

#Region "Invocations"


        ''' <summary>
        ''' Adds one entry per computer under the item that the current user holds a UserSec row
        ''' for. A non-numeric id is logged and skipped. An unknown type throws outside the Try, so
        ''' the exception reaches the caller. Query errors are logged and leave the listing as it
        ''' was.
        ''' </summary>
        Private Sub AddValuesToDictionaryForItem(listing As Dictionary(Of Int32, String), itemType As ManagedType, modelId As String, modelName As String, connection As EvvaLinCommon.IEvvaLinConnection)
            ' Every branch below either sets the SQL or throws, so ExecuteQuery never receives
            ' this empty initial value.
            Dim sql As String = ""
            Dim modelNumber As Integer
            ' For example, "abc" is logged at Information level and the method returns with the
            ' listing unchanged and no console line. If every item fails this way, the caller
            ' finds an empty listing and returns silently.
            If Not Integer.TryParse(modelId, modelNumber) Then
                g_Logger.LogEvent(String.Format("Invalid id '{0}' passed into AddValuesForItems in {1} command.", modelId, CommandName), EventLogEntryType.Information, 1, False)
                Return
            End If
            If itemType = ManagedType.Client Then
                ' The LEFT JOIN keeps computers without a scanner so they can be reported. The row
                ' checks below read columns by position (0 ComputerId, 1 VirusScanner, 2
                ' ProgLocation, 3 ScanTemplate), so this column order must not change.
                sql = String.Format("SELECT  `Computers`.`ComputerId`, `VirusScanner`, `ProgLocation`, `ScanTemplate`" &
                               " FROM `Computers` LEFT JOIN `VirusScanners` ON `VirusScanners`.`VScanID` = `Computers`.`VirusScanner` JOIN `UserSec` ON `Computers`.`ComputerId` = `UserSec`.`ComputerId` AND `UserSec`.`UserId` = {0} WHERE `Computers`.`ClientId` = {1}", g_Permissions.User.UserID, modelNumber)
            ElseIf itemType = ManagedType.Location Then
                ' Same column order as the client query, filtered by LocationId instead of
                ' ClientId.
                sql = String.Format("SELECT  `Computers`.`ComputerId`, `VirusScanner`, `ProgLocation`, `ScanTemplate`" &
                               " FROM `Computers` LEFT JOIN `VirusScanners` ON `VirusScanners`.`VScanID` = `Computers`.`VirusScanner` JOIN `UserSec` ON `Computers`.`ComputerId` = `UserSec`.`ComputerId` AND `UserSec`.`UserId` = {0} WHERE `Computers`.`LocationId` = {1}", g_Permissions.User.UserID, modelNumber)
            ElseIf itemType = ManagedType.Group Then
                ' Group membership comes from SubgroupwChildren rows with this GroupId. The
                ' UserSec join still limits the result to computers the current user holds a row
                ' for.
                sql = String.Format("SELECT `Computers`.`ComputerId`, `VirusScanner`, `ProgLocation`, `ScanTemplate`" &
                                    " FROM `Computers` LEFT JOIN `VirusScanners` ON `VirusScanners`.`VScanID` = `Computers`.`VirusScanner` JOIN `UserSec` ON `Computers`.`ComputerId` = `UserSec`.`ComputerId` AND `UserSec`.`UserId` = {0} WHERE `Computers`.`ComputerId` IN (SELECT `SubgroupwChildren`.`ComputerId` FROM `SubgroupwChildren` WHERE `GroupId` = {1})", g_Permissions.User.UserID, modelNumber)
            ElseIf itemType = ManagedType.Search Then
                ' DISTINCT removes repeated computer ids within the search results, and the
                ' listing check further below removes repeats across searches.
                sql = String.Format("SELECT `Computers`.`ComputerId`, `VirusScanner`, `ProgLocation`, `ScanTemplate`" &
                               " FROM `Computers` LEFT JOIN `VirusScanners` ON `VirusScanners`.`VScanID` = `Computers`.`VirusScanner` JOIN `UserSec` ON `Computers`.`ComputerId` = `UserSec`.`ComputerId` AND `UserSec`.`UserId` = {0} WHERE `Computers`.`ComputerId` IN (SELECT DISTINCT `Searches`.`ComputerId` FROM `Searches` WHERE `SearchId` = {1})", g_Permissions.User.UserID, modelNumber)
            Else
                ' This is thrown before the Try block, so it is not logged here and propagates to
                ' the PerformCommand caller.
                Throw New ArgumentException(String.Format("Invalid managed type passed into AddValuesForItems in {0} command.", CommandName))
            End If
            Try
                Using ds As DataSet = connection.ExecuteQuery(sql)
                    ' An item with no permitted computers returns here without any console
                    ' message.
                    If IsDataSetEmpty(ds) Then
                        Return
                    End If
                    ' This flag is set for any row that passes all three checks, even when its
                    ' computer was already queued by an earlier item. An item whose computers were
                    ' all queued elsewhere therefore prints no "cannot be performed" line.
                    Dim inserted As Boolean = False
                    ' The checks run in order: scanner, then program location, then template. A
                    ' row lacking several of these reports only the first one missing. A scanner
                    ' id of "0" counts as no scanner.
                    For Each lineItem As DataRow In ds.Tables(0).Rows
                        ' A NULL column arrives as DBNull, whose ToString is empty, so
                        ' IsNullOrEmpty also covers rows the LEFT JOIN found no scanner for.
                        If lineItem.Item(1) Is Nothing OrElse String.IsNullOrEmpty(lineItem.Item(1).ToString) OrElse lineItem.Item(1).ToString = "0" Then
                            MireVia.ControlCenter.Classes.LegacyConsole.WriteLine(String.Format("No support virus scanners installed For Computer {0}", lineItem.Item(0)))
                        ElseIf lineItem.Item(2) Is Nothing OrElse String.IsNullOrEmpty(lineItem.Item(2).ToString) Then
                            MireVia.ControlCenter.Classes.LegacyConsole.WriteLine(String.Format("Command line scanning cannot be accomplished for the virus scanner of Computer {0} as the program location of is inaccessible.", lineItem.Item(0)))
                        ElseIf lineItem.Item(3) Is Nothing OrElse String.IsNullOrEmpty(lineItem.Item(3).ToString) Then
                            MireVia.ControlCenter.Classes.LegacyConsole.WriteLine(String.Format("Command line scanning cannot be accomplished for the virus scanner of Computer {0} as there is no scan template set for the computer.", lineItem.Item(0)))
                        Else
                            ' Column 0 is ComputerId from the Computers table, which is the key
                            ' for both the dictionary and the inserted row.
                            Dim computerId As Integer = Convert.ToInt32(lineItem.Item(0).ToString)
                            ' The first item that reaches a computer wins, and later duplicates
                            ' are skipped.
                            If Not listing.ContainsKey(computerId) Then
                                ' For example, ProgLocation C:\AV\scan.exe and template "/scan %p"
                                ' give CMD!!!/C "C:\AV\scan.exe" /scan %SystemDrive%\*.*.
                                ' %SystemDrive% is left unexpanded on this console.
                                listing.Add(computerId, String.Format("CMD!!!/C ""{0}"" {1}", lineItem.Item(2), lineItem.Item(3).ToString.Replace("%p", "%SystemDrive%\*.*")))
                            End If
                            inserted = True
                        End If
                    Next
                    If Not inserted Then
                        ' For example, group "Servers" with id 7 and no usable computers prints
                        ' "...cannot be accomplished for Group 'Servers' (7), as command cannot be
                        ' performed on any computers.", where the enum member name supplies
                        ' "Group".
                        MireVia.ControlCenter.Classes.LegacyConsole.WriteLine(String.Format("{0} command cannot be accomplished for {1} '{2}' ({3}), as command cannot be performed on any computers.", CommandName, System.Enum.GetName(GetType(EvvaLin.Interfaces.ManagedType), itemType), modelName, modelId))
                    End If
                End Using
            Catch ex As Exception
                ' This catches failures from ExecuteQuery and from Convert.ToInt32. The item is
                ' then reported on the console as not accomplished, and the caller goes on with
                ' the next item.
                g_Logger.LogEvent(String.Format("Error getting values for AddValuesForItem in {0} command. Message: {1}", CommandName, ex.Message), EventLogEntryType.Error, 1, False)
                MireVia.ControlCenter.Classes.LegacyConsole.WriteLine(String.Format("{0} command could not be accomplished for {1} '{2}' ({3}). Please see logs for more details.", CommandName, System.Enum.GetName(GetType(EvvaLin.Interfaces.ManagedType), itemType), modelName, modelId))
            End Try
        End Sub

        ''' <summary>
        ''' Writes every listed computer in one multi-row INSERT IGNORE statement. Under MySQL's
        ''' IGNORE, rows that would break a unique key are skipped instead of failing the statement.
        ''' True means only that the statement ran without an exception, not that any row was added.
        ''' False covers both an empty listing and an exception.
        ''' </summary>
        Public Function InsertItemsIntoCommands(computersListing As Dictionary(Of Int32, String), connection As EvvaLinCommon.IEvvaLinConnection) As Boolean
            Try
                If Not computersListing.Any Then
                    Return False
                End If

                Dim pquery As ParameterizedQuery = New ParameterizedQuery()
                Dim args As List(Of EvvaLin.Interfaces.IQueryParameter) = New List(Of EvvaLin.Interfaces.IQueryParameter)
                ' The backtick quoting and INSERT IGNORE are MySQL syntax, so this statement is
                ' tied to that server.
                Dim sql As Text.StringBuilder = New Text.StringBuilder("INSERT IGNORE INTO `Commands` (`Command`,`Parameters`,`ComputerId`) VALUES ")
                For Each model As KeyValuePair(Of Int32, String) In computersListing
                    ' Parameter names are built from computer ids, which are unique dictionary
                    ' keys, so no two parameters share a name. Each command string travels as a
                    ' parameter, while the ids are inserted as literal integers.
                    args.Add(New EvvaLin.Interfaces.QueryParameter(String.Format("@args{0}", model.Key), model.Value))
                    ' With keys 12 and 40 this appends "(<id>, @args12, 12),(<id>, @args40, 40),".
                    sql.Append(String.Format("({0}, {1}, {2}),", Convert.ToInt32(CommandId), String.Format("@args{0}", model.Key), model.Key))
                Next
                ' Strips the trailing comma. There is always at least one row because an empty
                ' listing returned False above.
                pquery.Query = sql.Remove(sql.Length - 1, 1).ToString
                pquery.Parameters = args
                ' The whole listing goes out as a single statement, so either the statement runs
                ' once or the catch below handles the failure for all computers together.
                connection.ExecuteNonQuery(pquery)
                Return True
            Catch ex As Exception
                ' Logged at Information level only. The calling PerformCommand method prints the
                ' console failure line when the listing was not empty.
                g_Logger.LogEvent(String.Format("Unable to perform {0} command. Failed to insert commands into the Commands table. Message: {1}", CommandName, ex.Message), EventLogEntryType.Information, 1, False)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' The inner join together with VirusScanner&gt;0 returns no row for computers without a
        ''' matching scanner, and LIMIT 1 keeps at most one row. When no row comes back, the
        ''' returned info keeps the default VirusDefinitionId of 0, which ComputerPerformCommand
        ''' reports as having no scanner installed.
        ''' </summary>
        Private Function GetVirusDefinitionInfo(ByVal computerId As Integer) As VirusDefinitionInfo
            Dim info As VirusDefinitionInfo = New VirusDefinitionInfo
            Dim sql As String = String.Format("SELECT VirusScanner,ProgLocation,ScanTemplate FROM Computers JOIN VirusScanners ON VirusScanners.VScanID=Computers.VirusScanner WHERE VirusScanner>0 AND ComputerId= {0} LIMIT 1;", computerId)
            ' The query goes through objdbCMD rather than the factory connection that the batch
            ' paths use.
            Dim table As Hashtable = objdbCMD.GetValuesTable(sql, False, False)
            If table IsNot Nothing Then
                If table.ContainsKey("VirusScanner") Then
                    ' When parsing fails, TryParse sets the output to 0, so a non-numeric scanner
                    ' id is treated the same as having no scanner.
                    Integer.TryParse(table.Item("VirusScanner").ToString, info.VirusDefinitionId)
                    ' ProgLocation and ScanTemplate are read only when the VirusScanner key is
                    ' present, so they keep the object's defaults otherwise.
                    info.ScanCommand = table.Item("ProgLocation").ToString
                    info.ScanTemplate = table.Item("ScanTemplate").ToString
                End If
            End If
            Return info
        End Function

#End Region

    End Class

End Namespace
