' Turns a command argument of many possible shapes (an integer, a list of integers, a targeted
' object, computer, client, location or group models, or a list of computers) into positive
' computer ids, and uses those ids for permission checks, audit entries and bulk command dispatch.
' GetComputersList is the central resolver. GetComputerId and the permission checks call it and
' turn its exceptions into log entries and a failure result. The dispatch helpers open one
' connection, call a stored procedure per search, group, client or location with the current
' user's id, and audit each success through PerformCommandAuditAfterAction. The command security
' object is resolved on first access and then cached for CheckCommandLevel.
Imports EvvaLinCommon
Imports EvvaLin.Interfaces

Namespace Commands.Computer
Module HelperMethods

    ''' <summary>
    ''' Builds a list of ComputerIds from the given parameter object.
    ''' </summary>
    ''' <param name="parameter">The Command's argument Object</param>
    ''' <param name="name">Name of Command</param>
    ''' <param name="dal">IControlCenterDAL object implimented for data access</param>
    ''' <returns>List of ComputerIds from parameter.</returns>
    Public Function GetComputersList(parameter As Object, name As String, dal As IControlCenterDAL) As List(Of Integer)
        ' The result holds only ids greater than zero, each once, in first-seen order. For
        ' example, the integer list {3, 0, 3, 7} yields [3, 7].
        Dim computerIds As New List(Of Integer)()
        ' A null argument is an error rather than an empty result. ArgumentNullException derives
        ' from ArgumentException, so GetComputerId and UserHasSendCommandsPermission log it as a
        ' warning.
        If parameter Is Nothing Then
            Throw New ArgumentNullException(String.Format("VelriRen Automate '{0}' command received null as the command argument.", name))
        ElseIf TypeOf parameter Is Integer Then
            ' A zero or negative single id produces an empty list instead of an exception.
            If DirectCast(parameter, Integer) > 0 Then
                computerIds.Add(DirectCast(parameter, Integer))
            End If
        ElseIf TypeOf parameter Is IEnumerable(Of Integer) Then
            ' Arrays and List(Of Integer) both match this branch; non-positive and repeated ids
            ' are skipped.
            For Each cid As Integer In DirectCast(parameter, IEnumerable(Of Integer))
                If cid > 0 AndAlso Not computerIds.Contains(cid) Then
                    computerIds.Add(cid)
                End If
            Next
        ElseIf TypeOf parameter Is IxbeDor.Classes.TargetedObject Then
            ' TargetId is unboxed with DirectCast, so it must hold an Integer. Any other content
            ' throws InvalidCastException, which callers catch only in their general Exception
            ' handler.
            Dim targetedobject As IxbeDor.Classes.TargetedObject = DirectCast(parameter, IxbeDor.Classes.TargetedObject)
            If targetedobject.TargetType = ManagedType.Computer Then
                ' A computer target contributes at most its own id, and only when it is positive.
                If DirectCast(targetedobject.TargetId, Integer) > 0 AndAlso Not computerIds.Contains(DirectCast(targetedobject.TargetId, Integer)) Then
                    computerIds.Add(DirectCast(targetedobject.TargetId, Integer))
                End If
            ElseIf targetedobject.TargetType = ManagedType.Client Then
                ' Client, group and location targets expand through the dal to every member
                ' computer, filtered to positive, distinct ids.
                For Each cid As Integer In dal.GetAllComputerIdsForClientId(DirectCast(targetedobject.TargetId, Integer))
                    If cid > 0 AndAlso Not computerIds.Contains(cid) Then
                        computerIds.Add(cid)
                    End If
                Next
            ElseIf targetedobject.TargetType = ManagedType.Group Then
                For Each cid As Integer In dal.GetAllComputerIdsForGroupId(DirectCast(targetedobject.TargetId, Integer))
                    If cid > 0 AndAlso Not computerIds.Contains(cid) Then
                        computerIds.Add(cid)
                    End If
                Next
            ElseIf targetedobject.TargetType = ManagedType.Location Then
                For Each cid As Integer In dal.GetAllComputerIdsForLocationId(DirectCast(targetedobject.TargetId, Integer))
                    If cid > 0 AndAlso Not computerIds.Contains(cid) Then
                        computerIds.Add(cid)
                    End If
                Next
            Else
                ' Any other managed type, for example Search, is rejected with the enum member's
                ' name in the message.
                Throw New ArgumentException(String.Format("Unsupported targeted object managed type ({0}) For VelriRen Automate '{1}' command.", [Enum].GetName(GetType(ManagedType), targetedobject.TargetType), name))
            End If
        ElseIf TypeOf parameter Is EvvaLin.Models.Computer Then
            Dim cid As Integer = 0
            ' The model's Id is parsed as text; a non-numeric or non-positive Id yields an empty
            ' list.
            If Integer.TryParse(CType(parameter, EvvaLin.Models.Computer).Id, cid) AndAlso cid > 0 Then
                computerIds.Add(cid)
            End If
        ElseIf TypeOf parameter Is EvvaLin.Models.Location Then
            ' The location's Id goes to the dal as it is, without the TryParse step used for
            ' clients and groups. Where and Distinct apply the same positive and unique filtering
            ' as the loops.
            computerIds.AddRange(dal.GetAllComputerIdsForLocationId(CType(parameter, EvvaLin.Models.Location).Id).Where(Function(i As Integer) i > 0).Distinct())
        ElseIf TypeOf parameter Is EvvaLin.Models.Client Then
            Dim cid As Integer = 0
            ' Only a parse failure of the client Id stops the lookup; the Id itself is not
            ' required to be positive, only the resulting computer ids.
            If Integer.TryParse(CType(parameter, EvvaLin.Models.Client).Id, cid) Then
                computerIds.AddRange(dal.GetAllComputerIdsForClientId(cid).Where(Function(i As Integer) i > 0).Distinct())
            End If
        ElseIf TypeOf parameter Is EvvaLin.Models.Group Then
            Dim cid As Integer = 0
            If Integer.TryParse(CType(parameter, EvvaLin.Models.Group).Id, cid) Then
                computerIds.AddRange(dal.GetAllComputerIdsForGroupId(cid).Where(Function(i As Integer) i > 0).Distinct())
            End If
        ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
            ' Entries with unparseable or non-positive Ids are skipped silently rather than
            ' failing the whole list.
            For Each c As EvvaLin.Models.Computer In DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer))
                Dim cid As Integer = 0
                If Integer.TryParse(c.Id, cid) AndAlso cid > 0 AndAlso Not computerIds.Contains(cid) Then
                    computerIds.Add(cid)
                End If
            Next
        Else
            ' Every other runtime type, including a list of searches, is reported with its type
            ' name.
            Throw New ArgumentException(String.Format("Unsupported argument type ({0}) for VelriRen Automate '{1}' command.", parameter.GetType().ToString(), name))
        End If

        Return computerIds
    End Function

    ''' <summary>
    ''' Determine if parameter represents a single computer 
    ''' </summary>
    ''' <param name="parameter">object</param>
    ''' <returns>Boolean</returns>
    Public Function IsParameterSingleComputer(parameter As Object) As Boolean
        ' The decision is made from the argument's shape alone, with no data access. A client,
        ' group or location never counts as a single computer, even when it contains exactly one.
        If TypeOf parameter Is Integer Then
            If DirectCast(parameter, Integer) < 1 Then
                Return False
            Else
                Return True
            End If
        ElseIf TypeOf parameter Is IEnumerable(Of Integer) AndAlso DirectCast(parameter, IEnumerable(Of Integer)).Count() = 1 AndAlso DirectCast(parameter, IEnumerable(Of Integer))(0) > 0 Then
            Return True
        ElseIf TypeOf parameter Is IxbeDor.Classes.TargetedObject Then
            Dim targetedobject As IxbeDor.Classes.TargetedObject = DirectCast(parameter, IxbeDor.Classes.TargetedObject)
            ' Targeted objects of other types fall through to the final False. The TypeOf test
            ' here makes a non-Integer TargetId return False instead of throwing.
            If targetedobject.TargetType = ManagedType.Computer Then
                If TypeOf targetedobject.TargetId Is Integer AndAlso DirectCast(targetedobject.TargetId, Integer) >= 1 Then
                    Return True
                Else
                    Return False
                End If
            End If
        ElseIf TypeOf parameter Is EvvaLin.Models.Computer Then
            Dim cid As Integer = 0
            If Integer.TryParse(CType(parameter, EvvaLin.Models.Computer).Id, cid) AndAlso cid > 0 Then
                Return True
            End If
        ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
            Dim cid As Integer = 0
            Dim c As IEnumerable(Of EvvaLin.Models.Computer) = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer))
            ' A list of computer models qualifies only with exactly one entry whose Id parses to a
            ' positive number.
            If c.Count() = 1 AndAlso Integer.TryParse(c.ElementAt(0).Id, cid) AndAlso cid > 0 Then
                Return True
            End If
        End If

        ' Null also ends here: TypeOf on Nothing is False for every branch, so null returns False
        ' instead of throwing.
        Return False
    End Function

    ''' <summary>
    '''  Handles parameter to obtain computerId if paramter is a single computer. Returns 0 if argument type doesn't support it or it represents multiple computers. 
    ''' </summary>
    ''' <param name="parameter">Command Parameter Object</param>
    ''' <param name="commandName">Name of Command</param>
    ''' <param name="dal">IControlCenterDAL object implimented for data access <see cref="MireVia.IControlCenterDAL"/></param>
    ''' <returns>Integer of computerId or 0 is invalid data as argument.</returns>
    Public Function GetComputerId(parameter As Object, commandName As String, dal As IControlCenterDAL) As Integer
        ' The shape check runs first, so multi-target arguments return 0 without any resolution.
        ' Every shape that passes it is resolved by GetComputersList without touching dal.
        If Not IsParameterSingleComputer(parameter) Then
            Return 0
        End If
        Dim computers As IEnumerable(Of Integer) = Nothing
        ' Exceptions are swallowed: ArgumentException is logged as a warning and anything else as
        ' an error. The Nothing check below then logs a second, error-level entry.
        Try
            computers = GetComputersList(parameter, commandName, dal)
        Catch ex As ArgumentException
            g_Logger.LogEvent(ex.Message, EventLogEntryType.Warning)
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error getting computer id for {0} command. Message: {1}", commandName, ex.Message), EventLogEntryType.Error)
        End Try
        ' computers stays Nothing when the resolver threw, and any count other than one is treated
        ' as unusable.
        If computers Is Nothing OrElse computers.Count() <> 1 Then
            g_Logger.LogEvent(String.Format("Unable to perform {0}. Invalid parameter type given.", commandName), EventLogEntryType.Error)
            Return 0
        End If

        ' For the argument {42} this returns 42; for the integer 0 the shape check already
        ' returned 0.
        Return computers.ElementAt(0)
    End Function

    ''' <summary>
    ''' Search a searchthe result set for a list of ComputerIds that match the search.
    ''' </summary>
    ''' <param name="search">Search to get computer id list from</param>
    ''' <returns>List of ComputerIDs that meeting criteria of given Search</returns>
    Public Function GetSearchComputerIds(search As EvvaLin.Models.Search, connectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory) As IEnumerable(Of Integer)
        ' The search's stored SQL is read from SensorChecks. The text from its first FROM onward
        ' is kept and anything from GROUP BY on is cut. The rest is then prefixed with a select of
        ' Computers.ComputerId, so the search's own filter produces computer ids. For example,
        ' "select Computers.ComputerID, Name from Computers where X group by Y" becomes "SELECT
        ' `Computers`.`ComputerId` FROM COMPUTERS WHERE X ".
        Dim result As List(Of Integer) = New List(Of Integer)()
        ' The connection is opened before the Id is parsed, and Using disposes it on every early
        ' return.
        Using cn As IEvvaLinConnection = connectionFactory.CreateConnection(objConfig)
            Try
                Dim searchId As Integer
                ' A search whose Id is not numeric yields an empty list.
                If Not Integer.TryParse(search.Id, searchId) Then
                    Return result
                End If
                ' The stored text is uppercased so the keyword searches below match regardless of
                ' how the query was written.
                Dim sql As String = cn.ExecuteScalarQuery(String.Format("SELECT DISTINCT `SQL` FROM `SensorChecks` WHERE `SensId` = {0}", searchId)).ToUpperInvariant()
                ' Text that mentions no COMPUTERID column or has no FROM clause cannot be
                ' rewritten and yields no ids.
                If Not sql.Contains("COMPUTERID") OrElse Not sql.Contains("FROM") Then
                    Return result
                End If
                sql = sql.Substring(sql.IndexOf("FROM"))
                ' Cutting at GROUP BY also drops anything after it, such as ORDER BY or LIMIT.
                ' Each matching row then returns its own id.
                If sql.Contains("GROUP BY") Then
                    sql = sql.Substring(0, sql.IndexOf("GROUP BY"))
                End If
                Using ds As DataSet = cn.ExecuteQuery(String.Concat("SELECT `Computers`.`ComputerId` ", sql))
                    If IsDataSetEmpty(ds) Then
                        Return result
                    End If

                    ' Only the first column is read. Rows that do not parse or are below 1 are
                    ' skipped, and duplicates are not removed here, unlike in GetComputersList.
                    For Each row As DataRow In ds.Tables(0).Rows
                        Dim cid As Integer = -1
                        If Integer.TryParse(row(0).ToString(), cid) AndAlso cid >= 1 Then
                            result.Add(cid)
                        End If
                    Next
                End Using
                Return result
            Catch ex As Exception
                ' Any failure is logged at Information level and returns an empty sequence.
                ' Callers therefore see the same result for an error as for a search with no
                ' matches.
                g_Logger.LogEvent(String.Format("Error performing GetSearchComputerIds for search {0}. Message: {1}", search.Id, ex.Message), EventLogEntryType.Information)
                Return Enumerable.Empty(Of Integer)()
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Determines if the current user has permission to send commands to a single computer.
    ''' </summary>
    ''' <param name="parameter">object</param>
    ''' <param name="commandName">Command Name</param>
    ''' <param name="dal">IControlCenterDAL object implimented for data access</param>
    ''' <returns>Indication whether current DB user has permissions to send the command.</returns>
    Public Function UserHasSingleComputerSendCommandsPermission(parameter As Object, commandName As String, dal As IControlCenterDAL) As Boolean
        ' Multi-target arguments are always refused here, whatever the user's access to each
        ' computer.
        If Not IsParameterSingleComputer(parameter) Then
            Return False
        End If
        ' GetComputerId returns 0 when resolution failed, so cid below 1 means no usable computer.
        Dim cid As Integer = GetComputerId(parameter, commandName, dal)
        If cid < 1 Then
            Return False
        End If

        ' The decision is the SendCommands computer permission for that single id.
        Return g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.SendCommands, cid)
    End Function

    ''' <summary>
    ''' Determines if the current user has Send Computer Command permission to the computer in the given command argument.
    ''' </summary>
    ''' <param name="parameter">Command arguement object</param>
    ''' <param name="commandName">Command name</param>
    ''' <param name="dal">The object for interacting with the database</param>
    Public Function UserHasSendCommandsPermission(ByVal parameter As Object, commandName As String, dal As IControlCenterDAL) As Boolean
        ' Every resolved computer must pass the check. For a group resolving to {4, 9}, access to
        ' 4 but not 9 gives False.
        Dim cids As IEnumerable(Of Integer) = Nothing
        Try
            cids = GetComputersList(parameter, commandName, dal)
        Catch ex As ArgumentException
            g_Logger.LogEvent(ex.Message, EventLogEntryType.Warning)
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error performing UserHasSendCommandsPermission method on {0} command. Message: {1}", commandName, ex.Message), EventLogEntryType.Error)
        End Try
        ' An empty resolution, such as the integer 0 or a client without computers, is refused and
        ' logged rather than treated as vacuously permitted.
        If cids Is Nothing OrElse cids.Count() = 0 Then
            g_Logger.LogEvent(String.Format("Unable to performing UserHasSendCommandsPermission on {0} command. Invalid parameter type given.", commandName), EventLogEntryType.Error)
            Return False
        End If
        ' Checking stops at the first computer the user may not command.
        For Each cid As Integer In cids
            If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.SendCommands, cid) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Resolves exactly one computer without GetComputersList, maps it through getClientID, and
    ''' checks the client-level SendCommands permission. Only an id of exactly 0 is rejected at the
    ''' end.
    ''' </summary>
    Public Function HasClientSendCommandsFromSingleComputer(parameter As Object, commandName As String, dal As IControlCenterDAL) As Boolean
        Dim computerId As Integer = 0
        If parameter Is Nothing Then
            g_Logger.LogEvent(String.Format("{0} Command given NOTHING as parameter during permission check.", commandName), EventLogEntryType.Warning)
            Return False
        ElseIf TypeOf parameter Is Integer Then
            computerId = DirectCast(parameter, Integer)
        ElseIf TypeOf parameter Is IxbeDor.Classes.TargetedObject Then
            Dim targetedobject As IxbeDor.Classes.TargetedObject = DirectCast(parameter, IxbeDor.Classes.TargetedObject)
            If targetedobject.TargetType = ManagedType.Computer Then
                ' A targeted computer whose TargetId is not an Integer throws
                ' InvalidCastException, and nothing in this method catches it.
                computerId = DirectCast(targetedobject.TargetId, Integer)
            Else
                Return False
            End If
        ElseIf TypeOf parameter Is EvvaLin.Models.Computer Then
            Dim c As EvvaLin.Models.Computer = DirectCast(parameter, EvvaLin.Models.Computer)
            ' The Id is converted only after IsModelIdValidPositiveInteger accepts it; otherwise
            ' the check fails with False.
            If Not IsModelIdValidPositiveInteger(c.Id, commandName) Then
                Return False
            End If
            computerId = Convert.ToInt32(c.Id)
        ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
            Dim c As IEnumerable(Of EvvaLin.Models.Computer) = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer))
            ' A list of computers must hold exactly one entry, and that entry's Id must be
            ' accepted.
            If c.Count() <> 1 OrElse Not IsModelIdValidPositiveInteger(c.ElementAt(0).Id, commandName) Then
                Return False
            End If
            computerId = Convert.ToInt32(c.ElementAt(0).Id)
        Else
            g_Logger.LogEvent(String.Format("Unsupported argument type ({0}) For EvvaLin '{1}' command. Unable to check if user has Send Commands permissions.", parameter.GetType().ToString(), commandName), EventLogEntryType.Warning)
            Return False
        End If
        ' computerId is still 0 only when the argument itself carried 0, since every other path
        ' has returned or assigned a value.
        If computerId = 0 Then
            g_Logger.LogEvent(String.Format("{0} Command given a Computer Id of 0 during permission check. Unable to proceed", commandName), EventLogEntryType.Warning)
            Return False
        End If
        Return g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.SendCommands, getClientID(computerId))
    End Function

    ''' <summary>
    ''' Depricated Audit function from the legacy console to report command sent at system level.
    ''' </summary>
    ''' <param name="parameter">Target object to Audit</param>
    ''' <param name="name">Command Name to Audit</param>
    ''' <param name="dal">IControlCenterDAL object implimented for data access <see cref="MireVia.IControlCenterDAL"/></param>
    ''' <remarks>This will be an obsolete method for command execution</remarks>
    Public Sub PerformCommandAuditAfterAction(parameter As Object, name As String, dal As IControlCenterDAL)
        ' Each single target gets one dal audit entry and one legacy console entry. Lists get one
        ' aggregate audit entry with id 0 plus one console entry per item. Null and unmatched
        ' shapes write nothing.
        If TypeOf parameter Is Integer Then
            Dim cid As Integer = DirectCast(parameter, Integer)
            dal.AuditAction(String.Format("{0} command accomplished on computer", name), AuditActionType.ControlCenter, cid)
            ControlCenter.Classes.LegacyConsole.WriteSentCommand(name, cid, ManagedType.Computer)
        ElseIf TypeOf parameter Is IEnumerable(Of Integer) Then
            ' Integer ids are joined without spaces, e.g. {3, 7} gives "3,7". An empty list gives
            ' an empty string and writes nothing.
            Dim str As String = String.Join(",", DirectCast(parameter, IEnumerable(Of Integer)))
            If Not String.IsNullOrEmpty(str) Then
                dal.AuditAction(String.Format("{0} command accomplished on list of computers: {1}", name, str), AuditActionType.ControlCenter, 0)
                For Each id As Integer In DirectCast(parameter, IEnumerable(Of Integer))
                    ControlCenter.Classes.LegacyConsole.WriteSentCommand(name, id, ManagedType.Computer)
                Next
            End If
        ElseIf TypeOf parameter Is IxbeDor.Classes.TargetedObject Then
            Dim targetedObject As IxbeDor.Classes.TargetedObject = DirectCast(parameter, IxbeDor.Classes.TargetedObject)
            ' The TargetId is used as the audit id whatever the target type, and the console entry
            ' keeps the original TargetType.
            dal.AuditAction(String.Format("{0} command accomplished: ManagedTypeFlag = {1}", name, [Enum].GetName(GetType(ManagedType), targetedObject.TargetType)), AuditActionType.ControlCenter, DirectCast(targetedObject.TargetId, Integer))
            ControlCenter.Classes.LegacyConsole.WriteSentCommand(name, DirectCast(targetedObject.TargetId, Integer), targetedObject.TargetType)
        ElseIf TypeOf parameter Is EvvaLin.Models.Computer Then
            Dim cid As Integer = 0
            ' A computer with a non-numeric Id is skipped without any audit.
            If Integer.TryParse(CType(parameter, EvvaLin.Models.Computer).Id, cid) Then
                dal.AuditAction(String.Format("{0} command accomplished on computer", name), AuditActionType.ControlCenter, cid)
                ControlCenter.Classes.LegacyConsole.WriteSentCommand(name, cid, ManagedType.Computer)
            End If
        ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
            Dim c As IEnumerable(Of EvvaLin.Models.Computer) = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer))
            If c.Count() <> 0 Then
                ' Computer Ids are joined with ", " into the aggregate message before any per-item
                ' console write.
                Dim str As String = String.Join(", ", c.Select(Function(c1 As EvvaLin.Models.Computer) c1.Id))
                dal.AuditAction(String.Format("{0} command accomplished on list of computers: {1}", name, str), AuditActionType.ControlCenter, 0)
                For Each computer As EvvaLin.Models.Computer In c
                    ' Convert.ToInt32 throws on a non-numeric Id after the aggregate audit entry
                    ' has already been written.
                    ControlCenter.Classes.LegacyConsole.WriteSentCommand(name, Convert.ToInt32(computer.Id), ManagedType.Computer)
                Next
            End If
        ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Search) Then
            ' PerformCommandOnSearches reaches this branch by wrapping each search in a
            ' one-element array.
            Dim c As IEnumerable(Of EvvaLin.Models.Search) = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Search))
            If c.Count() <> 0 Then
                dal.AuditAction(String.Format("{0} command accomplished on search(es): {1}", name, String.Join(", ", c.Select(Function(c1 As EvvaLin.Models.Search) c1.Id))), AuditActionType.ControlCenter, 0)
                For Each search As EvvaLin.Models.Search In c
                    ControlCenter.Classes.LegacyConsole.WriteSentCommand(name, Convert.ToInt32(search.Id), ManagedType.Search)
                Next
            End If
        ElseIf TypeOf parameter Is EvvaLin.Models.Client Then
            Dim c As EvvaLin.Models.Client = DirectCast(parameter, EvvaLin.Models.Client)
            ' Client, location and group entries carry name and Id in the message, with 0 as the
            ' audit id.
            dal.AuditAction(String.Format("{0} command accomplished on Client: {1} ({2})", name, c.Name, c.Id), AuditActionType.ControlCenter, 0)
            ControlCenter.Classes.LegacyConsole.WriteSentCommand(name, Convert.ToInt32(c.Id), ManagedType.Client)
        ElseIf TypeOf parameter Is EvvaLin.Models.Location Then
            Dim l As EvvaLin.Models.Location = DirectCast(parameter, EvvaLin.Models.Location)
            dal.AuditAction(String.Format("{0} command accomplished on Location: {1} ({2})", name, l.Name, l.Id), AuditActionType.ControlCenter, 0)
            ControlCenter.Classes.LegacyConsole.WriteSentCommand(name, Convert.ToInt32(l.Id), ManagedType.Location)
        ElseIf TypeOf parameter Is EvvaLin.Models.Group Then
            Dim g As EvvaLin.Models.Group = DirectCast(parameter, EvvaLin.Models.Group)
            dal.AuditAction(String.Format("{0} command accomplished on Group: {1} ({2})", name, g.Name, g.Id), AuditActionType.ControlCenter, 0)
            ControlCenter.Classes.LegacyConsole.WriteSentCommand(name, Convert.ToInt32(g.Id), ManagedType.Group)
        End If
    End Sub

#Region "Command Ownership and Permissions"

    ''' <summary>
    ''' Backing store for the cached security object; it stays Nothing until one of the sources
    ''' below is available.
    ''' </summary>
    Private Property _clsCommandSecurity As clsCommandSecurity

    Public ReadOnly Property clsCommandSecurity As clsCommandSecurity
        Get
            ' g_CommandSec is preferred, with a new instance built from objdbMain as the fallback.
            ' If both are Nothing the property returns Nothing and retries on the next access.
            ' Once cached, later changes to g_CommandSec are not picked up.
            If _clsCommandSecurity Is Nothing Then
                If g_CommandSec IsNot Nothing Then
                    _clsCommandSecurity = g_CommandSec
                ElseIf objdbMain IsNot Nothing Then
                    _clsCommandSecurity = New clsCommandSecurity(objdbMain)
                End If
            End If
            Return _clsCommandSecurity
        End Get
    End Property

    Public Function CheckCommandLevel(command As EvvaLinCommon.ManagedEnums.RemoteCommandIDs) As Boolean
        ' The command is denied when no security object can be obtained.
        If clsCommandSecurity IsNot Nothing Then
            Return clsCommandSecurity.CheckCommand(command)
        End If
        Return False
    End Function

#End Region

#Region "Command Dispatch Helpers"

    'Yeah im pretty certain there is no way around these horrible commands.
    'Direct access to DB is the only way to send commands on multiple in the search (in the least performant way)
    'GUI & Tray tool should never be accessing the DB. Calls should always be done through the sp's and won't have the synchronous issues of looping engine requests
    ' to the system for each computer target as this is an asych set of calls.

    ''' <summary>
    ''' On limited scope to perfom a set of commands to remove the token requirements from each target, it runs the direct query set that the CC was replicating through the looped request.
    ''' </summary>
    Public Sub PerformCommandOnSearches(searches As IEnumerable(Of EvvaLin.Models.Search), command As EvvaLinCommon.ManagedEnums.RemoteCommandIDs, dal As IControlCenterDAL, Optional args As String = "")
        'docs:RemoteCommands_SendCommands
        If (searches Is Nothing OrElse searches.Count() = 0) Then
            Return
        End If
        ' One connection serves every search in the call and is disposed when the loop ends.
        Using cn As EvvaLinCommon.IEvvaLinConnection = New EvvaLinConnection.EvvaLinConnectionFactory().CreateConnection(objConfig)
            For Each search As EvvaLin.Models.Search In searches
                Dim q As New EvvaLin.Interfaces.ParameterizedQuery
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@searchId", search.Id))
                ' ToString("d") sends the enum's numeric value as text, e.g. a member with value
                ' 12 is sent as "12".
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@commandId", command.ToString("d")))
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@args", args))
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@userId", g_Permissions.User.UserID.ToString()))
                q.Query = "call sp_RunCommandSearch(@searchId, @commandId, @args, @userId);"
                ' A failure is logged and the loop continues with the next search. The audit runs
                ' only after the procedure call succeeded.
                Try
                    cn.ExecuteNonQuery(q)
                    ' The audit name is formatted as "'MemberName' (12)". The search is wrapped in
                    ' an array because the audit routine handles searches only as a list.
                    PerformCommandAuditAfterAction(New EvvaLin.Models.Search() {search}, String.Format("'{0}' ({1})", System.Enum.GetName(GetType(RemoteCommandIDs), command), Convert.ToInt32(command)), dal)
                Catch ex As Exception
                    ' Dispatch failures are logged at Information level, so the caller is not told
                    ' which targets failed.
                    g_Logger.LogEvent(String.Format("Unable to perform command ({0}) on Search '{1}' ({2}). Message: {3}", command, search.Name, search.Id, ex.Message), EventLogEntryType.Information)
                End Try
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Adding new commands that take place on both a group and a search level to essentially perform a looped set of commands without requiring agent tokens for each computer.
    ''' </summary>
    Public Sub PerformCommandOnGroups(groups As IEnumerable(Of EvvaLin.Models.Group), command As EvvaLinCommon.ManagedEnums.RemoteCommandIDs, dal As IControlCenterDAL, Optional args As String = "")
        'docs:RemoteCommands_SendCommands
        Using cn As EvvaLinCommon.IEvvaLinConnection = New EvvaLinConnection.EvvaLinConnectionFactory().CreateConnection(objConfig)
            ' Each group gets its own procedure call; a group model has a direct audit branch, so
            ' it is passed as it is.
            For Each group As EvvaLin.Models.Group In groups
                Dim q As New EvvaLin.Interfaces.ParameterizedQuery
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@groupId", group.Id))
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@commandId", command.ToString("d")))
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@args", args))
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@userId", g_Permissions.User.UserID.ToString()))
                q.Query = "call sp_RunCommandGroup(@groupId, @commandId, @args, @userId);"
                Try
                    cn.ExecuteNonQuery(q)
                    PerformCommandAuditAfterAction(group, String.Format("'{0}' ({1})", System.Enum.GetName(GetType(RemoteCommandIDs), command), Convert.ToInt32(command)), dal)
                Catch ex As Exception
                    g_Logger.LogEvent(String.Format("Unable to perform command ({0}) on Group '{1}' ({2}). Message: {3}", command, group.Name, group.Id, ex.Message), EventLogEntryType.Information)
                End Try
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Calls stored procedure to run the  command for a client 
    ''' </summary>
    Public Sub PerformCommandOnClients(clients As IEnumerable(Of EvvaLin.Models.Client), command As EvvaLinCommon.ManagedEnums.RemoteCommandIDs, dal As IControlCenterDAL, Optional args As String = "")
        'docs:RemoteCommands_SendCommands
        Using cn As EvvaLinCommon.IEvvaLinConnection = New EvvaLinConnection.EvvaLinConnectionFactory().CreateConnection(objConfig)
            ' Clients follow the same per-item call, audit and log pattern as searches and groups.
            For Each client As EvvaLin.Models.Client In clients
                Dim q As New EvvaLin.Interfaces.ParameterizedQuery
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@clientId", client.Id))
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@commandId", command.ToString("d")))
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@args", args))
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@userId", g_Permissions.User.UserID.ToString()))
                q.Query = "call sp_RunCommandClient(@clientId, @commandId, @args, @userId);"
                Try
                    cn.ExecuteNonQuery(q)
                    PerformCommandAuditAfterAction(client, String.Format("'{0}' ({1})", [Enum].GetName(GetType(RemoteCommandIDs), command), Convert.ToInt32(command)), dal)
                Catch ex As Exception
                    g_Logger.LogEvent(String.Format("Unable to perform command ({0}) on Client '{1}' ({2}). Message: {3}", command, client.Name, client.Id, ex.Message), EventLogEntryType.Information)
                End Try
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Runs the direct query per location to run the predefined set of computer commands based on userId
    ''' </summary>
    Public Sub PerformCommandOnLocations(locations As IEnumerable(Of EvvaLin.Models.Location), command As EvvaLinCommon.ManagedEnums.RemoteCommandIDs, dal As IControlCenterDAL, Optional args As String = "")
        'docs:RemoteCommands_SendCommands
        Using cn As EvvaLinCommon.IEvvaLinConnection = New EvvaLinConnection.EvvaLinConnectionFactory().CreateConnection(objConfig)
            ' The location Id is sent as text via ToString, while the other helpers pass the model
            ' Id as it is.
            For Each location As EvvaLin.Models.Location In locations
                Dim q As New EvvaLin.Interfaces.ParameterizedQuery
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@locationId", location.Id.ToString()))
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@commandId", command.ToString("d")))
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@args", args))
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@userId", g_Permissions.User.UserID.ToString()))
                q.Query = "call sp_RunCommandLocation(@locationId, @commandId, @args, @userId);"
                Try
                    cn.ExecuteNonQuery(q)
                    PerformCommandAuditAfterAction(location, String.Format("'{0}' ({1})", System.Enum.GetName(GetType(RemoteCommandIDs), command), Convert.ToInt32(command)), dal)
                Catch ex As Exception
                    g_Logger.LogEvent(String.Format("Unable to perform command ({0}) on Location '{1}' ({2}). Message: {3}", command, location.Name, location.Id, ex.Message), EventLogEntryType.Information)
                End Try
            Next
        End Using
    End Sub

#End Region

End Module
End Namespace
