' Data access for the control center: it builds MySQL statements as strings, runs them through an
' IDb, and turns the results into model lists or single setting values. The SQL templates declared
' as fields hold a {0} slot for a WHERE condition supplied by the caller, and the network-device
' templates add a {1} slot for a user id. Several of those templates are built from smaller
' fragments when the object is created. The per-user methods read and write favorites, the avatar,
' the theme and toggle settings; the getters fall back to defaults when a row is missing or a read
' fails. Every method works through _db, so the instance must be built with the db constructor.
Imports EvvaLin.Models
Imports EvvaLinCommon
Imports MireVia.ControlCenter.Classes
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports EvvaLinCommon.SqlHelper
Imports System.Text
Imports System.Security.Cryptography

Partial Public Class ControlCenterDAL
    Implements IControlCenterDAL


#Region "Field Declarations"

    ''' <summary>
    ''' Database handle used by every method in this file; only the db constructor sets it.
    ''' </summary>
    Private _db As IDb

    ''' <summary>
    ''' Holds the same object as _db; the db constructor assigns both fields from one argument.
    ''' </summary>
    Private _dataBaseConnection As db

    ''' <summary>
    ''' Turns a seconds count into compact text and leaves out any zero part. For example, 90061
    ''' gives 1 day (90061/86400), 1 hour (3661/3600), 1 minute (61/60) and 1 second, so the result
    ''' is "1d 1h 1m 1s". A value of 3600 gives "1h " with a trailing space, and 0 gives an empty
    ''' string.
    ''' </summary>
    Private Const _computersUptime As String = "CONCAT(IF(FLOOR(`computers`.`uptime` / 86400) = 0, '', CONCAT(FLOOR(`computers`.`uptime` / 86400), 'd ')),IF(FLOOR(`computers`.`uptime` % 86400 / 3600) = 0, '', CONCAT(FLOOR(`computers`.`uptime` % 86400 / 3600), 'h ')),IF(FLOOR((`computers`.`uptime` % 3600 / 60)) = 0, '', CONCAT(FLOOR((`computers`.`uptime` % 3600 / 60)), 'm ')),IF(`computers`.`uptime` % 60 = 0, '', CONCAT(`computers`.`uptime` % 60, 's')))AS `Uptime`, "

    ''' <summary>
    ''' The LEFT JOINs keep computers that have no client, location or scanner, and those columns
    ''' come back NULL. FriendlyName comes from the extra field whose LtGuid matches the fixed
    ''' value. InMaintenance is 0 when there is no maintenancemode row; otherwise it is the
    ''' ComputerID, which callers can test as non-zero. {0} must be a complete boolean condition on
    ''' these tables.
    ''' </summary>
    Private Const _computersSqlFormat As String = "SELECT `computers`.`Name` AS `Name`,`extrafielddata`.`Value` AS `FriendlyName`,`clients`.`Name` AS `Client`,`locations`.`Name` AS `Location`,`computers`.`OS` AS `OS`,`computers`.`LocalAddress` AS `IpAddress`,`computers`.`Domain` AS `Domain`,`computers`.`flags` AS `Flags`,`computers`.`FeatureFlags` AS `FeatureFlags`,`computers`.`ServiceVersion` AS `ServiceVersion`,`virusscanners`.`Name` AS `VirusScanner`,CONCAT(IF(FLOOR(`computers`.`uptime` / 86400) = 0, '', CONCAT(FLOOR(`computers`.`uptime` / 86400), 'd ')),IF(FLOOR(`computers`.`uptime` % 86400 / 3600) = 0, '', CONCAT(FLOOR(`computers`.`uptime` % 86400 / 3600), 'h ')),IF(FLOOR((`computers`.`uptime` % 3600 / 60)) = 0, '', CONCAT(FLOOR((`computers`.`uptime` % 3600 / 60)), 'm ')),IF(`computers`.`uptime` % 60 = 0, '', CONCAT(`computers`.`uptime` % 60, 's')))AS `Uptime`, `computers`.`MAC` AS `MacAddress`,`computers`.`LastContact` AS `LastContact`,`computers`.`PCDate` AS `Date`,`computers`.`Version` AS `Version`,`computers`.`Bandwidth` AS `Bandwidth`,`computers`.`AssetDate` AS `AssetDate`,`computers`.`ComputerID` AS `AgentId`,IFNULL(`maintenancemode`.`ComputerID`, 0) AS `InMaintenance` FROM `computers` LEFT JOIN `clients` ON (`computers`.`ClientID` = `clients`.`ClientID`)LEFT JOIN `locations` ON (`computers`.`LocationID` = `locations`.`LocationID`)LEFT JOIN `virusscanners` ON (`computers`.`VirusScanner` = `virusscanners`.`VScanID`)LEFT JOIN `maintenancemode` ON (`computers`.`ComputerID` = `maintenancemode`.`ComputerID`)LEFT JOIN `extrafielddata` ON (`computers`.`ComputerID` = `extrafielddata`.`ID` AND     `extrafielddata`.`ExtraFieldID` = (SELECT `ID` FROM `extrafield` WHERE `extrafield`.`LtGuid` = '55343f6f-b7e1-11e0-aac1-9d777f14e852')) WHERE ({0});"

    ''' <summary>
    ''' Counts rows without the joins, so {0} may only refer to columns of `computers`.
    ''' </summary>
    Private Const _computersCountSqlFormat As String = "SELECT COUNT(*) FROM `computers` WHERE ({0});"

    ''' <summary>
    ''' RetiredDate is selected twice, once as RetiredDate and once as Date. {0} filters the joined
    ''' retiredassets, clients and locations rows.
    ''' </summary>
    Private Const _retiredAssetSqlFormat As String = "SELECT `retiredassets`.`Name` AS `Name`,`clients`.`Name` AS `Client`,`locations`.`Name` AS  `Location`,`retiredassets`.`OS` AS `OS`,`retiredassets`.`RetiredDate` AS `RetiredDate`,`retiredassets`.`Comment` AS `Comment`,`retiredassets`.`RetiredDate` AS `Date`,`retiredassets`.`Version` AS `Version`,`retiredassets`.`AssetDate` AS `AssetDate`,`retiredassets`.`AssetTag` AS `AssetTag`,`retiredassets`.`id` AS `AssetId` FROM  `retiredassets` LEFT JOIN `clients` ON (`retiredassets`.`ClientId` = `clients`.`ClientId`) LEFT JOIN `locations` ON (`retiredassets`.`LocationId` = `locations`.`LocationId`) WHERE ({0});"

    Private Const _retiredAssetsCountSqlFormat As String = "SELECT COUNT(*) FROM `retiredassets` WHERE ({0});"

    ''' <summary>
    ''' ELT is 1-based, so DeviceType + 1 maps 0 to 'Network Device', 2 to 'Printer' and 15 to
    ''' 'UPS'. A DeviceType outside 0 to 15 gives NULL. The names are quoted and joined with ", " so
    ''' they become SQL string literals.
    ''' </summary>
    Private ReadOnly _networkDeviceTypes As String =
                    $"{"ELT(`networkdevices`.`DeviceType` + 1, "}{String.Join(", ", New String() {"Network Device", "Terminal", "Printer", "Computer", "NAS Disk", "VOIP Device", "Camera/Scanner", "Router", "Firewall", "Bridge", "Switch", "WiFi Access Point", "Multimedia Device", "Home Automation", "PLC", "UPS"}.Select(Function(s) $"'{s}'"))}{") AS `Type`,"}"

    ''' <summary>
    ''' For DeviceType 2, InternalFlags 3 gives 'Low Ink' and 4 gives 'No Paper'; other values give
    ''' NULL. For DeviceType 4, LOG(2, flags) turns 2, 4 and 8 into indexes 1, 2 and 3, which give
    ''' '25% Used', '50% Used' and '100% Used'. Every other device type gives 'N/A'.
    ''' </summary>
    Private ReadOnly _networkDeviceFlags As String =
                    "IF(`networkdevices`.`DeviceType` = 2,ELT(`networkdevices`.`InternalFlags` - 2, 'Low Ink', 'No Paper')," &
                    "If (`networkdevices`.`DeviceType` = 4,ELT(LOG(2, `networkdevices`.`InternalFlags`), '25% Used', '50% Used', '100% Used')," &
                    "'N/A')) AS `Flags`, "

    ''' <summary>
    ''' Uses the same day/hour/minute/second formatting as the computers uptime, applied to
    ''' networkdevices.uptime.
    ''' </summary>
    Private ReadOnly _networkDeviceUptime As String = "CONCAT(IF(FLOOR(`networkdevices`.`uptime` / 86400) = 0, '', CONCAT(FLOOR(`networkdevices`.`uptime` / 86400), 'd ')),IF(FLOOR(`networkdevices`.`uptime` % 86400 / 3600) = 0, '', CONCAT(FLOOR(`networkdevices`.`uptime` % 86400 / 3600), 'h ')),IF(FLOOR((`networkdevices`.`uptime` % 3600 / 60)) = 0, '', CONCAT(FLOOR((`networkdevices`.`uptime` % 3600 / 60)), 'm ')),IF(`networkdevices`.`uptime` % 60 = 0, '', CONCAT(`networkdevices`.`uptime` % 60, 's')))AS `Uptime`, "

    ''' <summary>
    ''' Instance field initializers run in declaration order. This field must therefore stay below
    ''' the three fragments it concatenates, or they would still be Nothing and be joined in as
    ''' empty text. The client is reached through the device's location rather than directly. The
    ''' usersec join supplies the per-user filter used by the suffix.
    ''' </summary>
    Private ReadOnly _baseNetworkDevicesSqlFormat As String =
                    "SELECT `networkdevices`.`DeviceID` AS `DeviceId`, `networkdevices`.`Name` AS `Name`, " &
                    "`networkdevices`.`ModelName` AS `ModelName`, `networkdevices`.`ManufacturerName` AS " &
                    "`Manufacturer`, " & _networkDeviceTypes &
                    "ELT(`networkdevices`.`Status` + 1, 'On', 'Off') AS `Status`, " & _networkDeviceFlags &
                    "`networkdevices`.`Assetdate` AS `AssetDate`, `clients`.`Name` AS `Client`, `clients`.`ClientID` AS " &
                    "`ClientId`, `locations`.`Name` AS `Location`, `locations`.`LocationID` AS `LocationId`, `networkdevices`.`IPAddress` " &
                    "AS `IPAddress`, `networkdevices`.`Description` AS `Description`, " & _networkDeviceUptime &
                    "`networkdevices`.`LastContact` AS `LastContact`, `networkdevices`.`Alert` AS `Alert`, " &
                    "`networkdevices`.`AlertMessage` AS `AlertMessage`, " &
                    "`networkdevices`.`datain` AS `DataIn`, `networkdevices`.`dataout` AS `DataOut`," &
                    " `networkdevices`.`MAC` AS `MAC`, `networkdevices`.`ComputerID` AS `ComputerId` " &
                    "FROM `networkdevices` " &
                    "LEFT JOIN `locations` ON (`networkdevices`.`LocationID` = `locations`.`LocationID`)" &
                    "LEFT JOIN `clients` ON (`locations`.`ClientID` = `clients`.`ClientID`)" &
                    "LEFT JOIN `usersec` ON (`networkdevices`.`ComputerID` = `usersec`.`ComputerID`)"

    ''' <summary>
    ''' {0} is the caller's condition and {1} is the user id that must match a usersec row for the
    ''' device's ComputerID.
    ''' </summary>
    Private ReadOnly _baseNetworkDevicesSqlSuffixFormat As String = " WHERE ({0} AND `usersec`.`UserID` = {1}) ORDER BY `networkdevices`.`Name` ASC;"

    Private ReadOnly _networkDevicesSqlFormat As String = _baseNetworkDevicesSqlFormat & _baseNetworkDevicesSqlSuffixFormat

    ''' <summary>
    ''' The group join is placed between the base SELECT and the WHERE suffix so that {0} can test
    ''' `subgroupsnetworkdevices` columns, for example a group id.
    ''' </summary>
    Private ReadOnly _networkDevicesForGroupSqlFormat As String =
                    _baseNetworkDevicesSqlFormat &
                    "LEFT JOIN `subgroupsnetworkdevices` ON (`subgroupsnetworkdevices`.`DeviceID` = `networkdevices`.`DeviceID`) " &
                    _baseNetworkDevicesSqlSuffixFormat

    ''' <summary>
    ''' Unlike the listing, the count has no usersec join and no user id slot, so {0} cannot refer
    ''' to `usersec`.
    ''' </summary>
    Private Const _networkDevicesCountSqlFormat As String =
                    "SELECT COUNT(*) FROM `networkdevices` " &
                    "LEFT JOIN `locations` ON (`networkdevices`.`LocationID` = `locations`.`LocationID`)" &
                    "LEFT JOIN `clients` ON (`locations`.`ClientID` = `clients`.`ClientID`)" &
                    "WHERE ({0});"

    ''' <summary>
    ''' Group version of the count. It adds the same subgroupsnetworkdevices join, so {0} can filter
    ''' by group.
    ''' </summary>
    Private Const _networkDevicesForGroupCountSqlFormat As String =
                    "SELECT COUNT(*) FROM `networkdevices` " &
                    "LEFT JOIN `locations` ON (`networkdevices`.`LocationID` = `locations`.`LocationID`)" &
                    "LEFT JOIN `clients` ON (`locations`.`ClientID` = `clients`.`ClientID`)" &
                    "LEFT JOIN `subgroupsnetworkdevices` ON (`subgroupsnetworkdevices`.`DeviceID` = `networkdevices`.`DeviceID`) " &
                    "WHERE ({0});"

    ''' <summary>
    ''' Ends with a space so that either _contactsJoinForGroups or the WHERE format can be appended
    ''' directly after it.
    ''' </summary>
    Private Const _getContactsBase As String =
                   "SELECT `contacts`.`ContactID` AS `ContactID`, `contacts`.`LocationID` AS `LocationID`, `contacts`.`ClientID` AS `ClientID`, `contacts`.`Firstname` AS `FirstName`, `contacts`.`LastName` AS `LastName`, `contacts`.`Email` AS `Email`, `contacts`.`Phone` AS `Phone`, `clients`.`Name` AS `Client`, `locations`.`Name` AS `Site`, `contacts`.`Address1` AS `StreetAddress1`, `contacts`.`City` AS `City`, `contacts`.`State` AS `State`, `contacts`.`Zip` AS `ZipCode`, `contacts`.`Cell` AS `Cell`, `contacts`.`Fax` AS `Fax` " &
                   "FROM `contacts` " &
                   "LEFT JOIN `clients` ON `contacts`.`ClientID` = `clients`.`ClientID` " &
                   "LEFT JOIN `locations` ON `contacts`.`LocationID` = `locations`.`LocationID` "

    ''' <summary>
    ''' Appended between _getContactsBase and the WHERE format when contacts are listed by group.
    ''' </summary>
    Private Const _contactsJoinForGroups =
                   "LEFT JOIN `subgroupscontacts` ON `subgroupscontacts`.`ContactID` = `contacts`.`ContactID` "

    ''' <summary>
    ''' Sorts by last name and then by first name. {0} is the caller's condition.
    ''' </summary>
    Private Const _getContactsBaseWhereFormat As String =
                   "WHERE ({0}) ORDER BY `contacts`.`LastName` ASC, `contacts`.`Firstname` ASC;"

    ''' <summary>
    ''' {0} takes a comma-separated list of contact ids and must contain at least one, because IN ()
    ''' is not valid SQL.
    ''' </summary>
    Private Const _getComputersForContactsFormat As String =
                   "SELECT `ContactID`, `ComputerID`, `Name` " &
                   "FROM `computers` " &
                   "WHERE `ContactID` IN ({0}) " &
                   "ORDER BY `Name`;"

    Private Const _getContactsCountFormat As String =
                   "SELECT COUNT(*) FROM `contacts` " &
                   "WHERE ({0});"

    ''' <summary>
    ''' {0} is a group id. A contact is counted once for each matching subgroupscontacts row.
    ''' </summary>
    Private Const _getGroupContactsCountFormat As String =
                   "SELECT COUNT(*) FROM `contacts` " &
                   "LEFT JOIN `subgroupscontacts` ON `subgroupscontacts`.`ContactID` = `contacts`.`ContactID` " &
                   "WHERE (`subgroupscontacts`.`GroupID` = {0});"

#End Region


#Region "Constructors"

    ''' <summary>
    ''' Leaves _db and _dataBaseConnection unset, so the query methods need an instance built with
    ''' the db constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores the handle in both fields.
    ''' </summary>
    Public Sub New(db As db)
        _db = db
        _dataBaseConnection = db
    End Sub

#End Region


#Region "User Profile Actions"

    ''' <summary>
    ''' Gets the user favorites for the given user
    ''' </summary>
    ''' <param name="userId">Id of the user to pull the favorites for.</param>
    Public Function GetUserFavorites(ByVal userId As Integer) As List(Of FavoriteCategoryItem) Implements IControlCenterDAL.GetUserFavorites
        ' An empty list is returned when the user has no favorites.
        Dim items As New List(Of FavoriteCategoryItem)
        ' Rows come back sorted by the Order column, which SaveUserFavorites numbers from 1 in
        ' list order, so a list saves and loads in the same sequence.
        Dim sql As String = $"SELECT `ItemGuid`, `AdditionalIdentifier` FROM `FavoriteCategoryItems` WHERE `UserId` = {userId} ORDER BY `Order` ASC;"
        Using ds As DataSet = _db.ExecuteDataSet(sql, False)
            If IsDataSetEmpty(ds) = False Then
                For Each r As DataRow In ds.Tables(0).Rows
                    ' New Guid throws on a value that is not a GUID, and that exception is not
                    ' caught here. A NULL AdditionalIdentifier becomes "" through ToString.
                    items.Add(New FavoriteCategoryItem(New Guid(r("ItemGuid").ToString()), r("AdditionalIdentifier").ToString()))
                Next
            End If
        End Using
        Return items
    End Function

    Public Sub SaveUserFavorites(ByVal userId As Integer, ByVal favorites As List(Of FavoriteCategoryItem)) Implements IControlCenterDAL.SaveUserFavorites
        Dim sql As String = ""

        'First remove all the users current favorites
        'There is some potential that this action will cause a conflict with other
        'simoultaneous saves. If we work out a potential way to handle this with the various
        'reason columns, maybe replacing the entries would be better. (hard to do without PK)
        sql = $"DELETE FROM `FavoriteCategoryItems` WHERE `UserId` = {userId};"
        ' The delete runs before the empty check, so passing Nothing or an empty list clears the
        ' user's favorites.
        _db.Execute(sql, False)

        If favorites Is Nothing OrElse favorites.Count < 1 Then _
            Exit Sub

        Dim sb As New StringBuilder
        Dim i = 1
        For Each fav As FavoriteCategoryItem In favorites
            ' Builds one tuple per favorite with a 1-based position. For user 7 with two items
            ' this yields "(7,'<guid1>','',1),(7,'<guid2>','x',2),"; the trailing comma is cut
            ' next. The "D" format writes the GUID as hyphenated hex digits.
            sb.Append($"({userId},'{fav.Guid.ToString("D")}','{StringUtilities.CheckString(fav.AdditionalIdentifier, "")}',{i}),")
            i += 1
        Next
        'Trim the last , off
        sb.Length -= 1
        ' All favorites are written in a single statement.
        sql = $"REPLACE INTO `FavoriteCategoryItems` (`UserId`,`ItemGuid`,`AdditionalIdentifier`,`Order`) VALUES{sb.ToString()};"
        _db.Execute(sql, False)
    End Sub

    Public Function GetUserAvatar(ByVal userId As Integer) As Byte() Implements IControlCenterDAL.GetUserAvatar
        Try
            Dim result As Byte()
            ' The user's ImageId is looked up and matched to a filelibrary row of type
            ' UserProfileImage. LIKE with no wildcards behaves as an equality test here.
            Dim sql As String = $"SELECT DISTINCT `FileData` FROM `filelibrary` WHERE `FileType` LIKE 'UserProfileImage' AND `FileId` = (SELECT `ImageId` FROM `users` WHERE `UserId` = {userId});"
            Using ds As DataSet = _db.ExecuteDataSet(sql, False)
                If IsDataSetEmpty(ds) = False Then
                    ' Only the first row's FileData is read. A non-binary value would throw and
                    ' end up in the Catch.
                    result = DirectCast(ds.Tables(0).Rows(0)("FileData"), Byte())
                End If
            End Using
            ' Returns Nothing when the user has no image or the lookup finds no row.
            Return result
        Catch ex As Exception
            LogEvent($"Error in GetUserAvatar: {ex.Message}")
            Return Nothing
        End Try
    End Function

    Public Sub SaveUserAvatar(userId As Integer, argFileName As String, argPath As String, fileData As Byte()) Implements IControlCenterDAL.SaveUserAvatar
        Dim strAction As String = "User Preferences - Profile Picture - Removed"

        ' Passing Nothing for all three arguments removes the picture: ImageId is set to 0 and the
        ' removal is audited. Any other combination takes the set path, which hashes fileData and
        ' so needs it to be non-null.
        If argFileName Is Nothing AndAlso argPath Is Nothing AndAlso fileData Is Nothing Then
            _db.ExecuteNonQuery($"UPDATE users SET ImageId=0 WHERE `UserId`={userId};", False)
            g_Audit.AuditAction(strAction, 184, 5, Nothing, "", "", strAction)
            Exit Sub
        End If
        strAction = "User Preferences - Profile Picture - Set"

        Using md5 As MD5 = System.Security.Cryptography.MD5.Create()
            ' The MD5 is written as lowercase hex with two characters per byte (32 characters for
            ' 16 bytes). Together with the file name, it identifies an image already stored in the
            ' library.
            Dim hashBytes As Byte() = md5.ComputeHash(fileData)
            Dim sb = New StringBuilder()
            For i As Integer = 0 To hashBytes.Length - 1
                sb.Append(hashBytes(i).ToString("x2"))
            Next
            'Check if the file is already saved in the library
            Dim imageId As Integer = Convert.ToInt32(_db.GetValue($"SELECT DISTINCT `FileId` FROM `filelibrary` WHERE `FileName` = '{StringUtilities.CheckString(argFileName, "")}' AND `FileType` = 'UserProfileImage' AND `MD5` = '{sb.ToString()}';", "-9999", False))
            If imageId > 0 Then
                _db.ExecuteNonQuery($"UPDATE users SET ImageId={imageId} WHERE `UserId`={userId};", False)
                g_Audit.AuditAction(strAction, 184, 5, Nothing, "", "", strAction)
            Else
                ' The image bytes travel as the @img parameter instead of being placed in the SQL
                ' text. Each new row gets a fresh GUID and the hash computed above.
                _db.CommandExecute($"INSERT INTO `FileLibrary`(`FileName`,`FileType`,`FileData`, `GUID`, `MD5`) VALUES('{StringUtilities.CheckString(argFileName, "")}','UserProfileImage',@img, '{Guid.NewGuid.ToString}', '{sb.ToString()}')", "@img", fileData, False)
                ' The new row is found again by file name and type alone, and its FileId is
                ' assigned to the user.
                _db.ExecuteNonQuery($"UPDATE users SET ImageId=(SELECT `FileId` FROM `filelibrary` WHERE `FileName` = '{StringUtilities.CheckString(argFileName, "")}' AND `FileType` = 'UserProfileImage') WHERE `UserId`={userId};", False)
                g_Audit.AuditAction(strAction, 184, 5, Nothing, "", "", strAction)
            End If
        End Using
    End Sub

#End Region


#Region "User Preference Actions"


    ''' <summary>
    ''' Gets the user theme for the given user id
    ''' </summary>
    ''' <param name="userId">Id of the user.</param>
    Public Function GetUserTheme(ByVal userId As Integer) As Integer Implements IControlCenterDAL.GetUserTheme
        Try
            Dim sql As String = $"SELECT `Value` FROM `UserSettings` WHERE `UserID` = {userId} AND `Name` = 'GlobalTheme';"
            ' A missing setting yields the default "1". Any failure, including a Value that CInt
            ' cannot convert, is logged and also returns theme 1.
            Return CInt(_db.GetValue(sql, "1", False))
        Catch ex As Exception
            LogEvent($"Error in GetUserTheme: {ex.Message}")
            Return 1
        End Try
    End Function

    Public Sub SaveUserTheme(ByVal userId As Integer, ByVal themeId As Integer) Implements IControlCenterDAL.SaveUserTheme
        Try
            ' REPLACE INTO inserts the row, or replaces an existing row that collides on a unique
            ' key, so saving again overwrites the earlier value rather than failing.
            Dim sql As String = $"REPLACE INTO `UserSettings`(`UserId`,`Name`,`Value`) VALUE({userId},'GlobalTheme',{themeId});"
            _db.Execute(sql, False)
        Catch ex As Exception
            LogEvent($"Error in SaveUserTheme: {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Gets the user setting for context switching
    ''' </summary>
    ''' <param name="userId">Id of the user.</param>
    Public Function GetUserContextSwitching(ByVal userId As Integer) As Boolean Implements IControlCenterDAL.GetUserContextSwitching
        Try
            Dim sql As String = $"SELECT `Value` FROM `UserSettings` WHERE `UserID` = {userId} AND `Name` = 'ContextSwitching';"
            ' Values saved by SaveUserContextSwitching are "True" or "False", which Boolean.Parse
            ' accepts regardless of case. A missing row parses the default "true", and an
            ' unparseable value is caught and also gives True.
            Return Boolean.Parse(_db.GetValue(sql, "true", False))
        Catch ex As Exception
            LogEvent($"Error in GetUserContextSwitching: {ex.Message}")
            Return True
        End Try
    End Function

    Public Sub SaveUserContextSwitching(ByVal userId As Integer, ByVal enabled As Boolean) Implements IControlCenterDAL.SaveUserContextSwitching
        Try
            ' Stores the Boolean as its ToString text, which is what GetUserContextSwitching
            ' parses.
            Dim sql As String = $"REPLACE INTO `UserSettings`(`UserId`,`Name`,`Value`) VALUE({userId},'ContextSwitching','{enabled.ToString()}');"
            _db.Execute(sql, False)
        Catch ex As Exception
            LogEvent($"Error in SaveUserContextSwithcing: {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Gets the user setting for command console auto launch
    ''' </summary>
    ''' <param name="userId">Id of the user.</param>
    Public Function GetUserLaunchCommandConsole(ByVal userId As Integer) As Boolean Implements IControlCenterDAL.GetUserLaunchCommandConsole
        Try
            Dim sql As String = $"SELECT `Value` FROM `UserSettings` WHERE `UserID` = {userId} AND `Name` = 'AutoLaunchCommandConsole';"
            ' Defaults to false when no row exists. A Value that cannot be parsed is caught and
            ' also returns False.
            Return Boolean.Parse(_db.GetValue(sql, "false", False))
        Catch ex As Exception
            LogEvent($"Error in GetUserLaunchCommandConsole: {ex.Message}")
            Return False
        End Try
    End Function

    Public Sub SaveUserLaunchCommandConsole(ByVal userId As Integer, ByVal enabled As Boolean) Implements IControlCenterDAL.SaveUserLaunchCommandConsole
        Try
            ' Saved as "True" or "False" text, the format GetUserLaunchCommandConsole parses.
            Dim sql As String = $"REPLACE INTO `UserSettings`(`UserId`,`Name`,`Value`) VALUE({userId},'AutoLaunchCommandConsole','{enabled.ToString()}');"
            _db.Execute(sql, False)
        Catch ex As Exception
            LogEvent($"Error in SaveUserLaunchCommandConsole: {ex.Message}")
        End Try
    End Sub

#End Region

#Region "Toolbox Dataview Actions"

    ''' <summary>
    ''' Gets all the HeadsUpDisplays the current user has access to.
    ''' </summary>
    ''' <returns>List of HeadsUpDisplay class</returns>
    Public Function GetHeadsUpDisplays() As List(Of HeadsUpDisplay) Implements IControlCenterDAL.GetHeadsUpDisplays
        Dim huds As New List(Of HeadsUpDisplay)

        Try
            Dim sql As String = ""
            ' Users who can manage HUD group memberships get every HUD, including disabled ones,
            ' with no ordering.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageHudGroupMemberships) Then
                sql = "SELECT `HudID`, `Name` FROM `HudMain`;"
            ElseIf g_Permissions.User.UserClasses.Count > 1 Then
                ' Expands the class list into one FIND_IN_SET test per class. With classes 3 and
                ' 5, the CSV "3,5" becomes FIND_IN_SET('3',ReadPermission) OR
                ' FIND_IN_SET('5',ReadPermission). An empty ReadPermission, or one that is just
                ' ",", makes a HUD visible to everyone.
                sql = "Select HudID,Name From hudmain Where Enabled=1 and " &
                                    "(FIND_IN_SET('" &
                                    IntegerListToCSV(g_Permissions.User.UserClasses).Replace(",", "',ReadPermission) OR FIND_IN_SET('") &
                                    "',ReadPermission) or ReadPermission like '' OR ReadPermission Like ',') Order by Name"
            Else
                ' With a single class the CSV contains no comma, so one FIND_IN_SET test is
                ' enough. The same rules apply for an empty ReadPermission or one that is just
                ' ",".
                sql = "Select HudID,Name From hudmain Where Enabled=1 and (FIND_IN_SET('" &
                        IntegerListToCSV(g_Permissions.User.UserClasses) &
                        "',ReadPermission) or ReadPermission like '' OR ReadPermission LIKE ',') Order by Name"
            End If
            Using ds = _db.ExecuteDataSet(sql, False)
                If Not IsDataSetEmpty(ds) Then
                    For Each dr As DataRow In ds.Tables(0).Rows
                        Dim hud As New HeadsUpDisplay(Convert.ToInt32(dr("HudID")), dr("Name").ToString)
                        huds.Add(hud)
                    Next
                End If
            End Using
        Catch ex As System.Exception
            ' Errors are logged and not rethrown. The method then returns whatever HUDs were added
            ' before the failure, which may be none.
            g_Logger.LogEvent("Error performing GetHeadsUpDisplays in ControlCenterDAL: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try

        Return huds
    End Function

    ''' <summary>
    ''' Deletes a HeadsUpDisplay with the matching ID.
    ''' </summary>
    Public Sub DeleteHeadsUpDisplay(ByVal id As Integer) Implements IControlCenterDAL.DeleteHeadsUpDisplay

        ' Not wrapped in Try: a failure propagates, and if the first delete fails, the HUDUser
        ' rows are left as they were.
        _db.Execute("Delete From HUDMain Where HUDID=" & id, False)
        _db.Execute("Delete From HUDUser Where HUDID=" & id, False)

    End Sub


    Public Function GetCustomCommands() As List(Of CustomCommand) Implements IControlCenterDAL.GetCustomCommands
        Dim commands As New List(Of CustomCommand)
        Try

            Dim sql As String
            ' Reads every custom command with no permission filter and no ordering.
            sql = "SELECT `ID`, `Name` FROM `CustomCommands`;"
            Using ds = _db.ExecuteDataSet(sql, False)
                If Not IsDataSetEmpty(ds) Then
                    For Each dr As DataRow In ds.Tables(0).Rows
                        Dim cmd As New CustomCommand(Convert.ToInt32(dr("ID")), dr("Name").ToString)
                        commands.Add(cmd)
                    Next
                End If
            End Using
        Catch ex As System.Exception
            ' A failure is logged and the list gathered so far is returned, which may be empty.
            g_Logger.LogEvent("Error performing GetCustomCommands database action: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try
        Return commands
    End Function

#End Region

End Class
