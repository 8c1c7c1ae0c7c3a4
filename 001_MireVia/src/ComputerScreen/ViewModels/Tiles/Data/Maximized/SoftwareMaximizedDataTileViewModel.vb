' Backs a maximized data tile that shows the software inventory of one computer (ObjectId). From
' it the user can sort entries into an application whitelist or blacklist, filter and copy rows,
' search the web, ask for a fresh inventory and send uninstall commands. SetProperties loads four
' things per computer, in this order: whitelisted AppIds, blacklisted AppIds, software rows marked
' from those two lists, and the last inventory date. Each is cached in a dictionary keyed by
' ObjectId and only refetched when getNewData is True. List edits are written straight to the
' applicationwhitelist and applicationblacklist tables and followed by RefreshCommand. Remote
' actions go out as published messages, and a matching incoming ModifiedMessage triggers a reload.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Text
Imports System.Windows.Input
Imports DevExpress.Data.Filtering
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Controls
Imports MireVia.ComputerScreen.Interfaces
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.EvvaLinConnection
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.InternalCommands.RemoteCommand
Imports MireVia.MessagingService.RemoteCommands
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Interfaces
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports EvvaLinCommon.PermissionsManager
Imports EvvaLinCommon.PermissionsManager.ComputerPermissions
Imports EvvaLinCommon.PermissionsManager.UserPermissions
Imports IxbeDor
Imports IxbeDor.Services

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized

    Public Class SoftwareMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase

#Region " Tile Options "
        'The following properties point to their private properties. 
        'The user updates these properties via two way data binding when changing them.
        'These properties are then saved/restored when loaded and stored inside the application.
        '***** 
        'DO NOT CHANGE THE NAME OF THESE PROPERTIES AS THE LAYOUT MANAGER RELIES ON EACH PROPERTY ENDING WITH THE WORD "InitialSelectionState"
        '***** 
        Public Property AllSoftwareInitialSelectionState As Boolean = True
        ''' <summary>
        ''' Within this class only FilterBlacklistedAction and FilterUnlistedAction change these
        ''' flags. Each sets its own flag True and the other three False, so one flag stays
        ''' selected.
        ''' </summary>
        Public Property WhitelistedSoftwareInitialSelectionState As Boolean = False
        Public Property BlacklistedSoftwareInitialSelectionState As Boolean = False
        Public Property UnlistedSoftwareInitialSelectionState As Boolean = False
#End Region
        ''' <summary>
        ''' Nothing means no filter; FilterByListingAction sets Nothing for a null or empty
        ''' parameter. Otherwise it holds a DevExpress criteria over the Blacklisted and Whitelisted
        ''' properties of SoftwareViewModel.
        ''' </summary>
        Public Property FilterCriteria As CriteriaOperator
            Get
                Return _filterCriteria
            End Get
            Set(ByVal value As CriteriaOperator)
                SetProperty(_filterCriteria, value, "FilterCriteria")
            End Set
        End Property

        Public Property CurrentItem As SoftwareViewModel
            Get
                Return _currentItem
            End Get
            Set(ByVal value As SoftwareViewModel)
                SetProperty(_currentItem, value, "CurrentItem")
            End Set
        End Property

        ''' <summary>
        ''' Holds the rows the commands act on. The can-execute checks, the list commands and both
        ''' uninstall loops all read it at the moment they run.
        ''' </summary>
        Public ReadOnly Property Selection As New ObservableCollection(Of SoftwareViewModel)()

        ''' <summary>
        ''' Starts as an empty SoftwareViewModel rather than Nothing, so CopyRowAction's Nothing
        ''' check only stops it after something sets this to Nothing.
        ''' </summary>
        Public Property SelectedRow As SoftwareViewModel = New SoftwareViewModel()

        ''' <summary>
        ''' If(x, True, False) returns x itself. Both computer access with RemoteControlAll for this
        ''' ObjectId and clearance for the AuditInventory command are needed.
        ''' </summary>
        Public ReadOnly Property CanResendInvetoryPermission As Boolean
            Get
                Return If(g_Permissions.ComputerAccess(RemoteControlAll, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.AuditInventory), True, False)
            End Get
        End Property

        Public ReadOnly Property CanUninstallAppPermission As Boolean
            Get
                ' Same computer access check as the resend permission, but tied to the
                ' OSShellExecute command.
                Return If(g_Permissions.ComputerAccess(RemoteControlAll, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.OSShellExecute), True, False)
            End Get
        End Property

        Public ReadOnly Property CanUninstallAppUserPermission As Boolean
            Get
                ' Same computer access check, tied to the UnInstall command instead.
                Return If(g_Permissions.ComputerAccess(RemoteControlAll, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.UnInstall), True, False)
            End Get
        End Property

        Public ReadOnly Property CanBlacklistPermission As Boolean
            Get
                ' Blacklisting, whitelisting and unlisting all use this one system permission, so
                ' they are granted or denied together.
                Return g_Permissions.SystemAccess(CanManageSoftwareWhiteAndBlackLists)
            End Get
        End Property

        Public ReadOnly Property CanWhitelistPermission As Boolean
            Get
                Return g_Permissions.SystemAccess(CanManageSoftwareWhiteAndBlackLists)
            End Get
        End Property

        Public ReadOnly Property CanUnlistPermission As Boolean
            Get
                Return g_Permissions.SystemAccess(CanManageSoftwareWhiteAndBlackLists)
            End Get
        End Property

        ''' <summary>
        ''' AppIds per computer id from GetWhiteListedApplications. GetSoftware reads these to set
        ''' each row's Whitelisted flag.
        ''' </summary>
        Private ReadOnly _whiteLists As IDictionary(Of Integer, List(Of Long)) = New Dictionary(Of Integer, List(Of Long))()
        ''' <summary>
        ''' AppIds per computer id from GetBlackListedApplications, used the same way for the
        ''' Blacklisted flag.
        ''' </summary>
        Private ReadOnly _blackLists As IDictionary(Of Integer, List(Of Long)) = New Dictionary(Of Integer, List(Of Long))()

        <DataTileBackingField>
        Private ReadOnly _softwareLists As IDictionary(Of Integer, ObservableCollection(Of SoftwareViewModel)) = New Dictionary(Of Integer, ObservableCollection(Of SoftwareViewModel))()

        <DataboundViewProperty(Nothing)>
        Public ReadOnly Property Software As ObservableCollection(Of SoftwareViewModel)
            Get
                ' Returns Nothing until SetProperties has stored a list for the current ObjectId.
                ' The count properties below treat that case as 0.
                Return If(_softwareLists.ContainsKey(ObjectId), _softwareLists(ObjectId), Nothing)
            End Get
        End Property

        <DataboundViewProperty(Nothing)>
        Public ReadOnly Property SoftwareCount As Integer
            Get
                Return If(Software IsNot Nothing, Software.Count, 0)
            End Get
        End Property

        <DataboundViewProperty(Nothing)>
        Public ReadOnly Property BlacklistedSoftwareCount As Integer
            Get
                ' A row that is on both lists counts here and in WhitelistedSoftwareCount.
                ' Example: 10 rows, 2 blacklisted only, 3 whitelisted only and 1 on both give 3
                ' blacklisted, 4 whitelisted and 4 unclassified, which adds to more than
                ' SoftwareCount.
                Return If(Software IsNot Nothing, Software.Where(Function(s) s.Blacklisted).Count(), 0)
            End Get
        End Property

        <DataboundViewProperty(Nothing)>
        Public ReadOnly Property UnclassifiedSoftwareCount As Integer
            Get
                ' Counts rows with neither flag, matching the "unclassified" filter in
                ' FilterByListingAction and FilterUnlistedAction.
                Return If(Software IsNot Nothing, Software.Where(Function(s) Not s.Blacklisted AndAlso Not s.Whitelisted).Count(), 0)
            End Get
        End Property

        <DataboundViewProperty(Nothing)>
        Public ReadOnly Property WhitelistedSoftwareCount As Integer
            Get
                Return If(Software IsNot Nothing, Software.Where(Function(s) s.Whitelisted).Count(), 0)
            End Get
        End Property

        <DataboundViewProperty(Nothing)>
        Public ReadOnly Property InventoryDate As String
            Get
                If _inventoryDates.ContainsKey(ObjectId) Then

                    Dim lastInventoryDate = _inventoryDates(ObjectId)

                    ' Shows "--" when no date was stored, or when the stored date equals
                    ' DateTime's default value (Nothing).
                    If Not lastInventoryDate.HasValue OrElse lastInventoryDate.Value = Nothing Then Return "--"

                    ' Otherwise shows the elapsed time from the stored date to LTNow(True),
                    ' formatted by UtilityMethods.
                    Return UtilityMethods.TimeDifferenceInMinsHoursDays(LTNow(True), lastInventoryDate.Value)
                End If
                Return "--"
            End Get
        End Property

        <DataTileBackingField>
        Private ReadOnly _inventoryDates As IDictionary(Of Integer, DateTime?) = New Dictionary(Of Integer, DateTime?)()


        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)

            ' Subscribes to ModifiedMessage so ReceivedModifiedCommand can reload when this
            ' computer's audit-inventory command reports Sent.
            MessagingService.Register(Of ModifiedMessage)(Me, Nothing, AddressOf ReceivedModifiedCommand)
        End Sub


        Public ReadOnly Property ResendSoftwareCommand As ICommand = New RelayCommand(AddressOf ResendSoftwareAction, Nothing, Nothing, False, Nothing)

        ''' <summary>
        ''' Stamps DataAccessDate and publishes a resend-inventory request for software on this
        ''' computer. No reload happens here; the data is refreshed only when
        ''' ReceivedModifiedCommand reacts to a later message.
        ''' </summary>
        Private Sub ResendSoftwareAction(ByVal param As Object)
            DataAccessDate = Now()
            Dim remoteCommandMessage = RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, InventoryTypes.Software)
            MessagingService.Publish(remoteCommandMessage)
        End Sub

        Private ReadOnly _blackListSoftwareCommand As ICommand = New RelayCommand(AddressOf BlacklistSoftwareAction, AddressOf CanBlackListSoftwareCommandExecute)

        Public ReadOnly Property BlackListSoftwareCommand As ICommand
            Get
                Return _blackListSoftwareCommand
            End Get
        End Property


        Private Function CanBlackListSoftwareCommandExecute(param As Object) As Boolean
            ' Enabled as long as at least one selected row is not yet blacklisted. An empty
            ' selection disables it.
            Return Selection.Any(Function(s) s.Blacklisted = False)
        End Function

        Private ReadOnly _whiteListSoftwareCommand As ICommand = New RelayCommand(AddressOf WhitelistSoftwareAction, AddressOf CanWhiteListSoftwareCommandExecute)

        Public ReadOnly Property WhiteListSoftwareCommand As ICommand
            Get
                Return _whiteListSoftwareCommand
            End Get
        End Property


        Private Function CanWhiteListSoftwareCommandExecute(param As Object) As Boolean
            ' Enabled as long as at least one selected row is not yet whitelisted.
            Return Selection.Any(Function(s) s.Whitelisted = False)
        End Function

        Private _unlistSoftwareCommand As ICommand = New RelayCommand(AddressOf UnlistSoftwareAction, AddressOf CanUnlistSoftwareCommandExecute)

        Public ReadOnly Property UnlistSoftwareCommand As ICommand
            Get
                Return _unlistSoftwareCommand
            End Get
        End Property

        Private Function CanUnlistSoftwareCommandExecute(param As Object) As Boolean
            ' Enabled only when a selected row is on either list, because unlisting deletes from
            ' both tables.
            Return Selection.Any(Function(s) s.Blacklisted OrElse s.Whitelisted)
        End Function

        Private _uninstallSoftwareCommand As ICommand = New RelayCommand(AddressOf UninstallSoftwareAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property UninstallSoftwareCommand As ICommand
            Get
                Return _uninstallSoftwareCommand
            End Get
        End Property

        ''' <summary>
        ''' Asks for confirmation once per selected row, in selection order. Answering No leaves the
        ''' whole method, so rows after that one get no dialog and no command.
        ''' </summary>
        Private Sub UninstallSoftwareAction(Param As Object)
            For Each selectedSoftware In Selection
                ' The modal view model starts with the row's uninstall path. The message is built
                ' later from the view model's UninstallPath, so whatever the dialog holds at that
                ' point is what gets sent.
                Dim uninstallVM = New UninstallApplicationModalViewModel(selectedSoftware.UninstallPath)

                Dim uninstallResult = DialogService.ShowDialog(LocalizationService.Instance.GetString("SoftwareTile", "UninstallApplicationMessage", True) + " " + selectedSoftware.SoftwareName, IDialogService.DialogButtons.YesNo,
                                                               uninstallVM, Nothing)

                If uninstallResult = IDialogService.DialogResult.No Then Exit Sub

                ' Passes 0 as the last argument, where the user variant below passes the console
                ' id.
                Dim remoteCommandMessage = RemoteCommandMessageEncoder.CreateUninstallAppRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, uninstallVM.UninstallPath, 0)
                MessagingService.Publish(remoteCommandMessage)
            Next
        End Sub

        Private _uninstallSoftwareUserCommand As ICommand = New RelayCommand(AddressOf UninstallSoftwareUserAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property UninstallSoftwareUserCommand As ICommand
            Get
                Return _uninstallSoftwareUserCommand
            End Get
        End Property

        ''' <summary>
        ''' Same confirm-then-publish loop as UninstallSoftwareAction, including leaving on the
        ''' first No. The only difference is the console id of GeneralComputerInfo.User in the
        ''' message.
        ''' </summary>
        Private Sub UninstallSoftwareUserAction(Param As Object)
            For Each selectedSoftware In Selection
                Dim uninstallVM = New UninstallApplicationModalViewModel(selectedSoftware.UninstallPath)

                Dim uninstallResult = DialogService.ShowDialog(LocalizationService.Instance.GetString("SoftwareTile", "UninstallApplicationMessage", True) + " " + selectedSoftware.SoftwareName, IDialogService.DialogButtons.YesNo,
                                                               uninstallVM, Nothing)

                If uninstallResult = IDialogService.DialogResult.No Then Exit Sub

                Dim remoteCommandMessage = RemoteCommandMessageEncoder.CreateUninstallAppRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, uninstallVM.UninstallPath, GeneralComputerInfo.User.ConsoleId)
                MessagingService.Publish(remoteCommandMessage)
            Next
        End Sub

        Private _filterByListingCommand As ICommand = New RelayCommand(AddressOf FilterByListingAction, Nothing, Nothing, False, Nothing)
        Private _filterCriteria As CriteriaOperator
        Private _currentItem As SoftwareViewModel


        Public ReadOnly Property FilterByListingCommand As ICommand
            Get
                Return _filterByListingCommand
            End Get
        End Property


        ''' <summary>
        ''' Param must be a String for the DirectCast calls. Matching ignores case, so "Blacklisted"
        ''' and "BLACKLISTED" both apply the blacklist filter.
        ''' </summary>
        Private Sub FilterByListingAction(Param As Object)
            If Param Is Nothing OrElse String.IsNullOrEmpty(DirectCast(Param, String)) Then
                FilterCriteria = Nothing
                Return
            End If

            ' Values other than the three listed ones leave FilterCriteria as it was. Unlike the
            ' two filter commands below, this method does not touch the InitialSelectionState
            ' flags.
            Select Case DirectCast(Param, String).ToLowerInvariant()
                Case "blacklisted"
                    FilterCriteria = New BinaryOperator("Blacklisted", True, BinaryOperatorType.Equal)
                    Return
                Case "whitelisted"
                    FilterCriteria = New BinaryOperator("Whitelisted", True, BinaryOperatorType.Equal)
                    Return
                Case "unclassified"
                    ' Unclassified means both flags are False, combined with the CriteriaOperator
                    ' And operator, the same rule UnclassifiedSoftwareCount uses.
                    FilterCriteria = New BinaryOperator("Blacklisted", False, BinaryOperatorType.Equal) And New BinaryOperator("Whitelisted", False, BinaryOperatorType.Equal)
                    Return
                Case Else
                    Return
            End Select
        End Sub

        Private _filterBlacklistedCommand As ICommand = New RelayCommand(AddressOf FilterBlacklistedAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property FilterBlacklistedCommand As ICommand
            Get
                Return _filterBlacklistedCommand
            End Get
        End Property


        Private Sub FilterBlacklistedAction(Param As Object)
            'filter blacklisted software
            FilterCriteria = New BinaryOperator("Blacklisted", True, BinaryOperatorType.Equal)
            ' Records the chosen filter in the saved tile options so the layout can restore it.
            BlacklistedSoftwareInitialSelectionState = True
            AllSoftwareInitialSelectionState = False
            WhitelistedSoftwareInitialSelectionState = False
            UnlistedSoftwareInitialSelectionState = False
        End Sub


        Private _filterUnlistedCommand As ICommand = New RelayCommand(AddressOf FilterUnlistedAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property FilterUnlistedCommand As ICommand
            Get
                Return _filterUnlistedCommand
            End Get
        End Property

        Private Sub FilterUnlistedAction(Param As Object)
            'filter unlisted software
            FilterCriteria = New BinaryOperator("Blacklisted", False, BinaryOperatorType.Equal) And New BinaryOperator("Whitelisted", False, BinaryOperatorType.Equal)
            ' Same pattern as the blacklisted filter, with the unlisted flag as the only True one.
            UnlistedSoftwareInitialSelectionState = True
            BlacklistedSoftwareInitialSelectionState = False
            WhitelistedSoftwareInitialSelectionState = False
            AllSoftwareInitialSelectionState = False
        End Sub

        Private _copyRowCommand As ICommand = New RelayCommand(AddressOf CopyRowAction, Nothing, Nothing, False, Nothing)


        Public ReadOnly Property CopyRowCommand As ICommand
            Get
                Return _copyRowCommand
            End Get
        End Property

        ''' <summary>
        ''' Copies one text block for SelectedRow. Placeholders {0} to {5} are name, install path,
        ''' install date, size, version and listing, and {6} is the line break between them.
        ''' </summary>
        Private Sub CopyRowAction(Pram As Object)

            If SelectedRow Is Nothing Then
                Return
            End If

            Try
                ' Size is divided with integer division, so a Size of 5120 becomes 5 and 1500
                ' becomes 1. The localized template is tried first.
                Clipboard.SetText(
                    String.Format(LocalizationService.Instance.GetString("SoftwareTile", "CopyRowText", True), SelectedRow.SoftwareName, SelectedRow.InstallPath, SelectedRow.DateInstalled.ToString(),
                    SelectedRow.Size \ 1024, SelectedRow.Version, SelectedRow.Listing, Environment.NewLine))
            Catch
                ' If anything in the first attempt throws (the localized lookup, the format or the
                ' clipboard call), the same values are copied again with this fixed template.
                Clipboard.SetText(
                    String.Format("App Name : {0}{6}App Install Location : {1}{6}App Installed Date : {2}{6}App Install Size: {3}mb{6}App Version: {4}{6}App Listing: {5}", SelectedRow.SoftwareName, SelectedRow.InstallPath, SelectedRow.DateInstalled.ToString(),
                    SelectedRow.Size \ 1024, SelectedRow.Version, SelectedRow.Listing, Environment.NewLine))
            End Try

        End Sub

        Private _softwareSearchCommand As ICommand = New RelayCommand(AddressOf SoftwareSearchAction, Nothing, Nothing, False, Nothing)


        Public ReadOnly Property SoftwareSearchCommand As ICommand
            Get
                Return _softwareSearchCommand
            End Get
        End Property

        ''' <summary>
        ''' The parameter must implement ISearchEngineItem for the DirectCast. A null parameter does
        ''' nothing.
        ''' </summary>
        Private Sub SoftwareSearchAction(sender As Object)
            If sender IsNot Nothing Then
                UtilityMethods.OpenSearchEngineForItem(DirectCast(sender, ISearchEngineItem))
            End If
        End Sub

        ''' <summary>
        ''' Created on first use and then reused for every connection this instance opens.
        ''' </summary>
        Private ReadOnly Property ConnectionFactory As EvvaLinConnectionFactory
            Get
                If (_connectionFactory Is Nothing) Then
                    _connectionFactory = New EvvaLinConnectionFactory()
                End If
                Return _connectionFactory
            End Get
        End Property

        Private _connectionFactory As EvvaLinConnectionFactory

        ''' <summary>
        ''' Wraps the SQL in a ParameterizedQuery and turns each dictionary pair into a
        ''' QueryParameter. Parameters is only assigned when at least one pair is given, so
        ''' otherwise it keeps whatever ParameterizedQuery starts with.
        ''' </summary>
        Protected Function CreateParameterizedQuery(sql As String, Optional parameters As Dictionary(Of String, String) = Nothing) As IParameterizedQuery
            Dim queryParams As New List(Of IQueryParameter)()
            Dim parameterizedQuery As ParameterizedQuery = New ParameterizedQuery()

            parameterizedQuery.Query = sql
            If parameters IsNot Nothing AndAlso parameters.Count > 0 Then
                For Each pair In parameters
                    queryParams.Add(New QueryParameter(pair.Key, pair.Value))
                Next
                parameterizedQuery.Parameters = queryParams
            End If

            Return parameterizedQuery
        End Function

        ''' <summary>
        ''' False picks the blacklist as the insert target and the whitelist as the table to delete
        ''' from.
        ''' </summary>
        Private Async Sub BlacklistSoftwareAction(ByVal param As Object)
            Await SendSelectionToWhitelistOrBlacklist(False)
        End Sub

        ''' <summary>
        ''' True picks the whitelist as the insert target and the blacklist as the table to delete
        ''' from.
        ''' </summary>
        Private Async Sub WhitelistSoftwareAction(Param As Object)
            Await SendSelectionToWhitelistOrBlacklist(True)
        End Sub

        ''' <summary>
        ''' Deletes the names of the selected listed rows from both list tables, whichever list they
        ''' were on, then runs RefreshCommand so the flags and counts are rebuilt from the database.
        ''' </summary>
        Private Async Sub UnlistSoftwareAction(ByVal param As Object)
            Dim query As ParameterizedQuery

            Dim queryString = "DELETE FROM {0} WHERE `Name` IN ({1});"
            Dim prependText = ""
            Dim paramNum = 1
            query = New ParameterizedQuery()
            Dim sb = New StringBuilder()
            ' Builds numbered placeholders and adds one parameter per name. For two rows the IN
            ' list is "@param_1,@param_2", bound to their SoftwareName values.
            For Each software As SoftwareViewModel In Selection.Where(Function(s) s.Whitelisted OrElse s.Blacklisted)
                sb.Append($"{prependText}@param_{paramNum}")
                query.Parameters.Add(New QueryParameter($"@param_{paramNum}", software.SoftwareName))
                prependText = ","
                paramNum += 1
            Next
            ' One connection and one parameter list serve both DELETE statements; only the table
            ' name in the format string changes.
            Using connection As IEvvaLinConnection = ConnectionFactory.CreateConnection(objConfig)
                query.Query = String.Format(queryString, "applicationwhitelist", sb.ToString())
                Await connection.ExecuteNonQueryAsync(query)
                query.Query = String.Format(queryString, "applicationblacklist", sb.ToString())
                Await connection.ExecuteNonQueryAsync(query)
            End Using
            RefreshCommand.Execute(Nothing)
        End Sub

        ''' <summary>
        ''' Moves the selected rows that are not already in the target list. It inserts their names
        ''' into the target table and deletes the same names from the opposite table on one
        ''' connection, refreshes, then returns True.
        ''' </summary>
        Private Async Function SendSelectionToWhitelistOrBlacklist(performWhitelistingOfItems As Boolean) As Task(Of Boolean)
            Dim prependText = ""
            Dim paramNum = 1
            Dim query = New ParameterizedQuery()
            ' INSERT IGNORE is MySQL syntax that skips rows which would break a unique key instead
            ' of failing the whole statement, so a name already stored does not stop the others.
            Dim insertQuery = New StringBuilder(String.Format("INSERT IGNORE INTO `{0}` (`Name`) VALUES ", If(performWhitelistingOfItems, "applicationwhitelist", "applicationblacklist")))
            Dim deleteQueryString = "DELETE FROM `{0}` WHERE `Name` IN ("
            Dim deleteTable = If(performWhitelistingOfItems, "applicationblacklist", "applicationwhitelist")
            Dim deleteQuery = New StringBuilder(String.Format(deleteQueryString, deleteTable))
            ' Rows already on the target list are left out. Whitelisting two rows gives "VALUES
            ' (@param_1),(@param_2)" and "IN (@param_1,@param_2);" against `applicationblacklist`.
            For Each software As SoftwareViewModel In Selection.Where(Function(s) Not If(performWhitelistingOfItems, s.Whitelisted, s.Blacklisted))
                insertQuery.Append($"{prependText}(@param_{paramNum})")
                deleteQuery.Append($"{prependText}@param_{paramNum}")
                query.Parameters.Add(New QueryParameter($"@param_{paramNum}", software.SoftwareName))
                prependText = ","
                paramNum += 1
            Next
            ' Closes the IN list only after the loop, so both statements share the placeholder
            ' numbering and the one Parameters list.
            deleteQuery.Append(");")
            Using connection As IEvvaLinConnection = ConnectionFactory.CreateConnection(objConfig)
                query.Query = insertQuery.ToString()
                ' The insert runs before the delete. Both use the same bound names, so a moved
                ' name lands in the target table first.
                Await connection.ExecuteNonQueryAsync(query)
                query.Query = deleteQuery.ToString()
                Await connection.ExecuteNonQueryAsync(query)
            End Using
            RefreshCommand.Execute(Nothing)
            Return True
        End Function

        ''' <summary>
        ''' Runs the query and collects the column called rowNameToSelect from the first table as
        ''' Long values. An empty data set gives an empty list.
        ''' </summary>
        Private Async Function GetListOfLongFromQuery(query As IParameterizedQuery, rowNameToSelect As String, callingMethod As String) As Task(Of List(Of Long))
            Dim whiteListedApplicationIds As List(Of Long) = New List(Of Long)()

            Try
                Using connection As IEvvaLinConnection = ConnectionFactory.CreateConnection(objConfig)
                    Using data = Await connection.ExecuteQueryAsync(query)
                        If IsDataSetEmpty(data) Then Return whiteListedApplicationIds
                        ' Looks up the column by name once, then reads it by index for every row.
                        Dim columnindex = data.Tables(0).Columns.IndexOf(rowNameToSelect)
                        For Each row As DataRow In data.Tables(0).Rows
                            whiteListedApplicationIds.Add(DirectCast(row(columnindex), Long))
                        Next
                    End Using
                End Using
            Catch e As DatabaseAccessException
                ' Only DatabaseAccessException is caught here. It is logged with the column and
                ' caller names, then rethrown to the caller, which in SetProperties is its own
                ' catch block.
                LogEvent($"Unable to get {rowNameToSelect} from query for method {callingMethod}. Database returned an Access violation. Message: {e.Message}")
                Throw
            End Try

            Return whiteListedApplicationIds
        End Function

        Private Async Function GetWhiteListedApplications(computerId As Integer) As Task(Of List(Of Long))
            Dim query = New ParameterizedQuery()

            ' Joins on names with LIKE after trimming both sides, so % and _ in a stored list name
            ' act as wildcards. In MySQL literals '\\' is one backslash and '\\\\' is two, so each
            ' backslash in the list name is doubled and matches a literal backslash.
            query.Query = _
                "SELECT `AppId` " & _
                "FROM `Software` " & _
                "JOIN applicationwhitelist ON (TRIM(software.name) LIKE TRIM(REPLACE(applicationwhitelist.name, '\\', '\\\\'))) " & _
                "WHERE `ComputerId` = @compId;"

            ' The computer id is bound as a string parameter, not written into the SQL text.
            query.Parameters.Add(New QueryParameter("@compId", computerId.ToString()))
            Return Await GetListOfLongFromQuery(query, "AppId", NameOf(GetWhiteListedApplications))
        End Function

        Private Async Function GetBlackListedApplications(computerId As Integer) As Task(Of List(Of Long))
            Dim query = New ParameterizedQuery()

            ' Same LIKE name matching as the whitelist query, against applicationblacklist.
            query.Query = "SELECT `AppId` " & _
                          "FROM `Software` " & _
                          "JOIN applicationblacklist ON (TRIM(software.name) LIKE TRIM(REPLACE(applicationblacklist.name, '\\', '\\\\'))) " & _
                          "WHERE `ComputerId` = @compId"

            query.Parameters.Add(New QueryParameter("@compId", computerId.ToString()))
            Return Await GetListOfLongFromQuery(query, "AppId", NameOf(GetBlackListedApplications))
        End Function

        ''' <summary>
        ''' Loads or refreshes the cache entries for the current ObjectId. A missing entry is always
        ''' fetched; an existing one is refetched only when getNewData is True. ignoreThrottle is
        ''' not read here.
        ''' </summary>
        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task


            DataAccessDate = DateTime.Now

            Try

                Using unitOfWork As IUnitOfWork = GetUnitOfWork()

                    ' Both lists must be loaded before GetSoftware, because GetSoftware sets each
                    ' row's flags from _whiteLists and _blackLists for this ObjectId.
                    If Not _whiteLists.ContainsKey(ObjectId) Then
                        _whiteLists.Add(ObjectId, Await GetWhiteListedApplications(ObjectId))
                    ElseIf getNewData Then
                        _whiteLists(ObjectId) = Await GetWhiteListedApplications(ObjectId)
                    End If

                    If Not _blackLists.ContainsKey(ObjectId) Then
                        _blackLists.Add(ObjectId, Await GetBlackListedApplications(ObjectId))
                    ElseIf getNewData Then
                        _blackLists(ObjectId) = Await GetBlackListedApplications(ObjectId)
                    End If


                    ' When getNewData is True the collection is replaced with a new instance
                    ' rather than updated in place.
                    If Not _softwareLists.ContainsKey(ObjectId) Then
                        _softwareLists.Add(ObjectId, Await GetSoftware(unitOfWork))
                    ElseIf getNewData Then
                        _softwareLists(ObjectId) = Await GetSoftware(unitOfWork)
                    End If

                    If Not _inventoryDates.ContainsKey(ObjectId) Then
                        _inventoryDates.Add(ObjectId, Await UtilityMethods.GetLastInventoryRunDate(ObjectId, EvvaLinCommon.ManagedEnums.RemoteCommandIDs.AuditInventory))
                    ElseIf getNewData Then
                        _inventoryDates(ObjectId) = Await UtilityMethods.GetLastInventoryRunDate(ObjectId, EvvaLinCommon.ManagedEnums.RemoteCommandIDs.AuditInventory)
                    End If

                End Using

            Catch ex As Exception
                ' Any failure is logged and not rethrown. Entries already stored before the
                ' failure stay in the cache.
                UtilityMethods.LogException("SoftwareMaximizedTile.SetProperties", ex, False)
            Finally
                ' Runs on success and failure alike, so the bound view properties are re-read
                ' either way.
                NotifyViewPropertiesChanged()
            End Try
        End Function

        '************************************************************
        'Gets the software for this tile
        '*************************************************************
        Private Async Function GetSoftware(unitOfWork As IUnitOfWork) As Task(Of ObservableCollection(Of SoftwareViewModel))

            ' Builds view models for one computer's software. The query keeps rows of this
            ' ObjectId that have a non-null name and projects them into SoftwareViewModel.
            Dim softwareListing As New List(Of SoftwareViewModel)

            Dim result As IQueryable(Of SoftwareViewModel) = unitOfWork.GetRepository(Of [Software])() _
                                                             .Queryable() _
                                                             .Where(Function(r) (r.ComputerId = Me.ObjectId _
                                                                                 AndAlso r.SoftwareName IsNot Nothing) _
                                                                     ) _
                                                             .Select(
                                                                 Function(r) New SoftwareViewModel() With
                                                                             {
                                                                                 .Id = r.SoftwareId,
                                                                                 .SoftwareName = r.SoftwareName,
                                                                                 .InstallPath = r.InstallPath,
                                                                                 .UninstallPath = r.UninstallPath,
                                                                                 .Version = r.Version,
                                                                                 .InstallType = r.InstallType,
                                                                                 .DateInstalled = r.EntryDateTime,
                                                                                 .DateUninstalled = r.UninstallDateTime,
                                                                                 .Language = r.Language,
                                                                                 .Size = r.SoftwareSize
                                                                             }
                                                             )

            ' The query runs once through ToListAsync. The flags are then set in memory by looking
            ' for each row's Id among the cached AppId lists.
            For Each item As SoftwareViewModel In Await result.ToListAsync()

                ' When no list is cached for this ObjectId the flag stays False. A row whose Id is
                ' in both lists gets both flags.
                If _blackLists.ContainsKey(ObjectId) AndAlso _blackLists(ObjectId).Contains(item.Id) Then
                    item.Blacklisted = True
                End If

                If _whiteLists.ContainsKey(ObjectId) AndAlso _whiteLists(ObjectId).Contains(item.Id) Then
                    item.Whitelisted = True
                End If

                softwareListing.Add(item)
            Next

            Return New ObservableCollection(Of SoftwareViewModel)(softwareListing)
        End Function

        ''' <summary>
        ''' Reloads only for this computer's AuditInventory command in status Sent; any other
        ''' message is ignored. The parameter must be a ModifiedMessage for the DirectCast.
        ''' </summary>
        Private Async Sub ReceivedModifiedCommand(param As Object)
            Dim modifiedMessage As ModifiedMessage = DirectCast(param, ModifiedMessage)

            If modifiedMessage.TargetId <> ObjectId OrElse modifiedMessage.RemoteCommandId <> RemoteCommandIDs.AuditInventory OrElse modifiedMessage.RemoteCommandStatus <> RemoteCommandStatus.Sent Then
                Return
            End If

            ' Calls Load with both arguments True.
            Await Load(True, True)

        End Sub

    End Class
End Namespace
