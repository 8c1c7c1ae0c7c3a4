' Reads and writes single sign-on settings by building MySQL-syntax SQL text and passing it to
' shared async helpers through three private wrappers. GetSsoConfigAsync is the main read path. It
' fetches a redirect host name from `config`, then the `authservices` row for a fixed GUID, then a
' folder list and user counts, and combines them into an SsoConfig. The write methods take the
' ServiceId that this read returns and change `authservices`, `authuserfolders`,
' `authpendingusers` and `authlinkedaccounts`. The class keeps no mutable state; the only shared
' values are the constant SQL templates and the GUID.
Imports MireVia.ComputerScreen.AsyncHelpers
Imports MireVia.SSO.DomainModels

Namespace SSO.Helpers

Public Class DatabaseAccess

    'SQL that is used across various functions and members
    Private Const GetSsoFolderFormat As String =
        "SELECT 0 AS `FolderId`,
       'Parent Directory' AS `FolderName`,
       IF((SELECT COUNT(*) FROM `authuserfolders` WHERE `authuserfolders`.`FolderId` = 0 AND `authuserfolders`.`ServiceId` = {0}) = 1, TRUE, FALSE) AS `IsEnabled`

UNION

SELECT `userfolders`.`FolderID` AS `FolderId`,
       `userfolders`.`Name` AS `FolderName`,
       IF(`authuserfolders`.`FolderId` IS NOT NULL AND `authuserfolders`.`ServiceId` = {0}, TRUE, FALSE) AS `IsEnabled`
FROM `userfolders`
LEFT JOIN `authuserfolders` ON `userfolders`.`FolderID` = `authuserfolders`.`FolderId` AND `authuserfolders`.`ServiceId` = {0}
ORDER BY `FolderName` ASC"
    Private Const GetAllFolderSql As String =
        "SELECT `FolderID` AS `FolderId`,
        `Name` AS `FolderName`,
        FALSE AS `IsEnabled`
FROM `userfolders`
ORDER BY `FolderName` ASC"
    ''' <summary>
    ''' SUM over a boolean expression counts matching rows, and IFNULL turns the NULL that SUM gives
    ''' for no rows into 0. For example, three rows with one timestamp set give pending 2 and
    ''' invited 1.
    ''' </summary>
    Private Const GetUserCountsFormat As String =
        "SELECT IFNULL(SUM(`LastInvitationSubmission` IS NULL), 0) AS `PendingUserCount`,
        IFNULL(SUM(`LastInvitationSubmission` IS NOT NULL), 0) AS `InvitedUserCount`
FROM `authpendingusers` WHERE `ServiceId` = {0};"
    ''' <summary>
    ''' Selects which `authservices` row GetSsoConfigAsync reads.
    ''' </summary>
    Private Shared ReadOnly VelriRenAuthGuid As New Guid("1AFB83DE-681E-11E8-85C3-54A0A4405701")

    Private Function GetDataSetAsync(ByVal sql As String) As Task(Of DataSet)
        Return MireVia.ComputerScreen.AsyncHelpers.GetDataSetAsync(sql)
    End Function

    Private Function ExecuteNonQueryAsync(ByVal sql As String) As Task
        Return MireVia.ComputerScreen.AsyncHelpers.ExecuteNonQueryAsync(sql)
    End Function

    Private Function GetInt32Async(ByVal sql As String) As Task(Of Integer)
        Return MireVia.ComputerScreen.AsyncHelpers.GetInt32Async(sql)
    End Function

    ''' <summary>
    ''' Appends to the caller's list without clearing it and adds nothing when IsPopulated reports
    ''' false. Each query passed here must alias its columns as FolderId, FolderName and IsEnabled.
    ''' </summary>
    Private Sub PopulateFolderList(ByVal folderList As List(Of UserFolder), ByVal ds As DataSet)
        If ds.IsPopulated() Then
            With ds.Tables(0) 'We are only concerned with the first set of rows
                For Each r As Data.DataRow In .Rows
                    Dim Id As Integer = Convert.ToInt32(r("FolderId"))
                    Dim FolderName As String = Convert.ToString(r("FolderName"))
                    Dim Status As Boolean = Convert.ToBoolean(r("IsEnabled"))
                    folderList.Add(New UserFolder(Id, FolderName, Status))
                Next
            End With
        End If
    End Sub

    Public Async Function GetSsoConfigAsync() As Task(Of SsoConfig)
        Dim sql As String = $"SELECT `ServiceId`, `AllowLocal`, `EnabledDate`, `ClientId` FROM `authservices` WHERE `ServiceGuid` = '{VelriRenAuthGuid.ToString}';"
        Dim fqdnSql As String = "SELECT `RedirHostName` FROM `config` LIMIT 1;"
        Dim ds As DataSet
        Dim fqdn As String = Nothing
        Dim isEnabled, allowLocal As Boolean
        Dim enabledDate As Date
        Dim allFolders As IEnumerable(Of UserFolder)
        Dim defaultFolders As IEnumerable(Of UserFolder)
        Dim clientId As String
        Dim serviceId As Integer

        ' The host name is checked first, so a missing or blank value throws before `authservices`
        ' is read.
        Using ds2 As DataSet = Await GetDataSetAsync(fqdnSql)
            If Not ds2.IsPopulated Then Throw New Exception("SSO.DatabaseAccess: Couldn't retrieve FQDN")
            fqdn = ds2.Tables(0).Rows(0).Item(0).ToString
            If String.IsNullOrWhiteSpace(fqdn) Then Throw New Exception("SSO.DatabaseAccess: Couldn't retrieve FQDN")
        End Using

        ds = Await GetDataSetAsync(sql)

        Using ds
            ' A missing row for the GUID is reported as KeyNotFoundException rather than a general
            ' Exception.
            If Not ds.IsPopulated Then Throw New KeyNotFoundException($"SSO.DatabaseAccess: Couldn't retrieve a record with guid {VelriRenAuthGuid}.")

            With ds.Tables(0).Rows(0)
                ' Whether the service is enabled depends only on EnabledDate being non-null. When
                ' it is null, the current local time stands in so SsoConfig always gets a date.
                isEnabled = Not .IsNull("EnabledDate")
                enabledDate = If(.IsNull("EnabledDate"), DateTime.Now, Convert.ToDateTime(.Item("EnabledDate")))
                serviceId = Convert.ToInt32(.Item("ServiceId"))
                allowLocal = Convert.ToBoolean(.Item("AllowLocal"))
                clientId = Convert.ToString(.Item("ClientId"))
                ' An enabled service shows its saved folder mappings. A disabled one lists every
                ' folder as unselected, matching the state that PurgeConfigAsync leaves.
                If isEnabled Then
                    defaultFolders = Await GetFoldersWithService(serviceId)
                Else
                    defaultFolders = Await GetDefaultFolders()
                End If
                ' allFolders is the same list object, not a separate query.
                allFolders = defaultFolders
                ' Item1 is the pending count and Item2 the invited count, as GetUserCounts orders
                ' them.
                Dim counts = Await GetUserCounts(serviceId)
                Return New SsoConfig(
                    serviceId,
                    isEnabled,
                    allowLocal,
                    allFolders,
                    counts.Item1,
                    counts.Item2,
                    enabledDate,
                    clientId,
                    fqdn)
            End With
        End Using
    End Function

    ''' <summary>
    ''' Returns the service to the disabled state that GetSsoConfigAsync recognises by nulling
    ''' EnabledDate and blanking ClientId, then removes its linked accounts, pending users and
    ''' folder mappings. The four statements are issued without waiting on each other, so none of
    ''' them relies on another having run.
    ''' </summary>
    Public Async Function PurgeConfigAsync(ByVal serviceId As Integer) As Task
        Dim sql1 As String = $"UPDATE `authservices` SET `EnabledDate` = NULL, `ClientId` = '' WHERE `ServiceId` = {serviceId};"
        Dim sql2 As String = $"DELETE FROM `authlinkedaccounts` WHERE `ServiceId` = {serviceId};"
        Dim sql3 As String = $"DELETE FROM `authpendingusers` WHERE `ServiceId` = {serviceId};"
        Dim sql4 As String = $"DELETE FROM `authuserfolders` WHERE `ServiceId` = {serviceId};"

        Await Task.WhenAll(
            ExecuteNonQueryAsync(sql1),
            ExecuteNonQueryAsync(sql2),
            ExecuteNonQueryAsync(sql3),
            ExecuteNonQueryAsync(sql4)
        )
    End Function

    ''' <summary>
    ''' Replaces the folder mappings by deleting all of them first and then inserting the new set;
    ''' an empty set leaves the service with none. For folders 3 and 5 on service 2 the insert is
    ''' VALUES (3, 2), (5, 2). Users in those folders are then queued as pending.
    ''' </summary>
    Public Async Function SetFoldersAsync(ByVal serviceId As Integer, ByVal userFolders As IEnumerable(Of UserFolder)) As Task
        Dim sql1 As String = $"DELETE FROM `authuserfolders` WHERE `ServiceId` = {serviceId};"
        Await ExecuteNonQueryAsync(sql1)
        If userFolders.Any Then
            Dim sql2 As String =
                $"INSERT INTO `authuserfolders` (`FolderId`, `ServiceId`) VALUES {String.Join(", ", userFolders.Select(Function(f) $"({f.Id}, {serviceId})"))};"
            Await ExecuteNonQueryAsync(sql2)

            ' Users already in `authpendingusers` for any service are skipped, as are rows with
            ' UserID 0 or below.
            Dim sql3 = $"SELECT `UserID` FROM `users` WHERE `FolderID` IN ({String.Join(", ", userFolders.Select(Function(f) f.Id))}) AND `UserID` > 0 AND `UserID` NOT IN (SELECT `UserId` FROM `authpendingusers`);"
            Using userDs = Await GetDataSetAsync(sql3)
                If userDs.IsPopulated Then
                    Dim values = String.Join(", ", userDs.Tables(0).AsEnumerable().Select(Function(r) r(0)).Select(Function(i) $"({i}, {serviceId}, NULL)"))
                    ' With no column list, each tuple must follow the table's column order, which
                    ' MarkUsersAsInvitedAsync names as UserId, ServiceId,
                    ' LastInvitationSubmission. The NULL timestamp counts the user as pending, and
                    ' the no-op duplicate update keeps an existing row unchanged.
                    Await ExecuteNonQueryAsync($"INSERT INTO `authpendingusers` VALUES {values} ON DUPLICATE KEY UPDATE `ServiceId` = `ServiceId`;")
                End If
            End Using

        End If
    End Function

    Public Async Function UpdateConfigAsync(ByVal serviceId As Integer, ByVal allowLocal As Boolean) As Task
        ' The update also stamps LastUpdate with the server time.
        Dim sql As String = $"UPDATE `authservices` SET `AllowLocal` = {If(allowLocal, 1, 0)}, `LastUpdate` = NOW() WHERE `ServiceId` = {serviceId};"

        Await ExecuteNonQueryAsync(sql)
    End Function

    ''' <summary>
    ''' For a disabled folder, the given users' pending and linked rows are deleted by UserId alone,
    ''' so this applies across all services. For an enabled folder they are queued as pending, and
    ''' existing rows are left as they are.
    ''' </summary>
    Public Async Function DoFolderMaintenanceAsync(ByVal userIds As IEnumerable(Of Integer), ByVal isFolderEnabled As Boolean, ByVal serviceId As Integer) As Task
        If Not isFolderEnabled Then
            Dim listAllUsers = String.Join(", ", userIds)
            Await Task.WhenAll(
                ExecuteNonQueryAsync($"DELETE FROM `authpendingusers` WHERE `UserId` IN ({listAllUsers});"),
                ExecuteNonQueryAsync($"DELETE FROM `authlinkedaccounts` WHERE `UserId` IN ({listAllUsers});")
            )
        Else
            Dim values As String = String.Join(", ", userIds.Select(Function(i) $"({i}, {serviceId}, NULL)"))
            Dim sql As String = $"INSERT INTO `authpendingusers` VALUES {values} ON DUPLICATE KEY UPDATE `UserId` = `UserId`;"
            Await ExecuteNonQueryAsync(sql)
        End If
    End Function

    Public Async Function EnableServiceAsync(ByVal serviceId As Integer, ByVal clientId As String, ByVal allowLocal As Boolean) As Task
        ' Doubles backslashes and single quotes so the value stays inside the quoted literal, and
        ' turns Nothing into an empty string. For example, a'b becomes a''b.
        Dim safeClientId As String = If(clientId, String.Empty).Replace("\", "\\").Replace("'", "''")
        ' Setting EnabledDate is the step that makes GetSsoConfigAsync report the service as
        ' enabled.
        Dim sql As String = $"UPDATE `authservices` SET `ClientId` = '{safeClientId}', `AllowLocal` = {If(allowLocal, 1, 0)}, `EnabledDate` = CURRENT_TIMESTAMP() WHERE `ServiceId` = {serviceId};"
        Await ExecuteNonQueryAsync(sql)
    End Function

    Public Async Function ForceLicensePulseAsync() As Task
        ' The enum is written as its integer value, and INSERT IGNORE skips the row instead of
        ' failing when it would duplicate a key.
        Dim sql As String = $"INSERT IGNORE INTO `DBaseAgentControl`(`command`) VALUES({Convert.ToInt32(Enums.DatabaseAgentCommands.LicenseCheck)});"
        Await ExecuteNonQueryAsync(sql)
    End Function

    ''' <summary>
    ''' Returns an empty list when the query gives no rows. The UserID &gt; 0 filter is the same one
    ''' SetFoldersAsync uses.
    ''' </summary>
    Public Async Function GetUsersFromFoldersAsync(ByVal folders As IEnumerable(Of UserFolder)) As Task(Of IEnumerable(Of User))
        Dim folderList As String = String.Join(", ", folders.Select(Function(f) f.Id))
        Dim userList As New List(Of User)
        Dim sql As String = $"SELECT `UserID`, `Name`, `Email` FROM `users` WHERE `FolderID` IN ({folderList}) AND `UserID` > 0;"
        Using ds = Await GetDataSetAsync(sql)
            If Not ds.IsPopulated Then Return userList
            For Each r As Data.DataRow In ds.Tables(0).Rows
                Dim Id As Integer = Convert.ToInt32(r("UserID"))
                Dim Name As String = Convert.ToString(r("Name"))
                Dim Email As String = Convert.ToString(r("Email"))
                userList.Add(New User(Id, Name, Email))
            Next
        End Using
        Return userList
    End Function

    Public Async Function MarkUsersAsInvitedAsync(ByVal serviceId As Integer, ByVal users As IEnumerable(Of User)) As Task

        ' The upsert sets the invitation time on both new and existing rows, which moves those
        ' users from the pending count to the invited count in GetUserCounts.
        Dim values As String = String.Join(", ", users.Select(Function(u) $"({u.Id}, {serviceId}, CURRENT_TIMESTAMP())"))
        Dim sql As String = $"INSERT INTO `authpendingusers` (`UserId`, `ServiceId`, `LastInvitationSubmission`) VALUES {values} ON DUPLICATE KEY UPDATE `LastInvitationSubmission` = CURRENT_TIMESTAMP();"
        Await ExecuteNonQueryAsync(sql)

    End Function

    Private Async Function GetDefaultFolders() As Task(Of IEnumerable(Of UserFolder))
        Dim folderList As New List(Of UserFolder)()

        Using ds = Await GetDataSetAsync(GetAllFolderSql)
            ' GetAllFolderSql has no folder 0, so the synthetic root is added first, unselected.
            folderList.Add(New UserFolder(0, "Parent Directory", False))
            PopulateFolderList(folderList, ds)
        End Using
        Return folderList
    End Function

    Private Async Function GetFoldersWithService(ByVal serviceId As Integer) As Task(Of IEnumerable(Of UserFolder))
        Dim folderList As New List(Of UserFolder)

        Using ds = Await GetDataSetAsync(String.Format(GetSsoFolderFormat, serviceId))
            PopulateFolderList(folderList, ds)

            ' The SQL sorts by name, so the root row can land anywhere; for example, "Accounts"
            ' sorts before "Parent Directory". Moving it to index 0 keeps the same order that
            ' GetDefaultFolders produces.
            Dim rootFolder = folderList.FirstOrDefault(Function(f) f.Id = 0)
            If rootFolder IsNot Nothing Then
                folderList.Remove(rootFolder)
                folderList.Insert(0, rootFolder)
            End If
        End Using
        Return folderList
    End Function

    Private Async Function GetUserCounts(serviceId As Integer) As Task(Of (Integer, Integer))
        Using ds = Await GetDataSetAsync(String.Format(GetUserCountsFormat, serviceId))
            ' An empty result gives (0, 0) instead of throwing.
            If Not ds.IsPopulated Then Return (0, 0)
            Dim pendingCount As Integer = Convert.ToInt32(ds.Tables(0).Rows(0).Item("PendingUserCount"))
            Dim invitedCount As Integer = Convert.ToInt32(ds.Tables(0).Rows(0).Item("InvitedUserCount"))
            Return (pendingCount, invitedCount)
        End Using
    End Function

End Class

End Namespace
