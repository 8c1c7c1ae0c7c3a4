' Builds the data a permissions screen needs for one user: a fixed list of built-in permission
' entries and a list generated from the plugins the repository reports as enabled. The constructor
' first hands any requested user-class IDs to the permission repository, then fills both lists,
' then clears the loading flag, so both lists are in place before the object is returned. Each
' list is replaced as a whole through a property setter that raises PropertyChanged, and every
' entry is built around the same user object.
Imports System.Collections.ObjectModel
Imports MireVia.ViewModels
Imports EvvaLinCommon
Namespace ViewModels
Public Class UserPermissionsViewModel
    Inherits ViewModelBase

    ''' <summary>
    ''' Starts True and is set False on the constructor's last line, after both lists have been
    ''' filled.
    ''' </summary>
    Private Property _loading As Boolean = True
    ''' <summary>
    ''' Created by the field initializer, which runs before the constructor body, so this context
    ''' exists before any permission work starts.
    ''' </summary>
    Private Property _managedContext As New ManagedSqlContext(New ManagedSQLConnection(objConfig))
    ''' <summary>
    ''' The user passed to the constructor; the built-in entries read its UserClassPermission, while
    ''' plugin entries receive the whole object.
    ''' </summary>
    Private Property _user As ManagedUserClass

    ''' <summary>
    ''' Backing store for UserClassesList; an ObservableCollection also reports item additions and
    ''' removals, unlike the two List properties below.
    ''' </summary>
    Private _userClassesList As ObservableCollection(Of IManagedUserClass)

    Public Property UserClassesList As ObservableCollection(Of IManagedUserClass)
        Get
            Return _userClassesList
        End Get
        Set(ByVal value As ObservableCollection(Of IManagedUserClass))
            ' SetProperty raises PropertyChanged only when the new collection is a different
            ' instance, because collections are compared by reference here.
            SetProperty(_userClassesList, value, "UserClassesList")
        End Set
    End Property

    Private _currentPermissionsObjects As List(Of PermissionListViewItemViewModel)

    ''' <summary>
    ''' Replacing the list raises PropertyChanged, but a plain List gives no notice of items added
    ''' or removed afterwards, so changes must be made by assigning a new list.
    ''' </summary>
    Public Property CurrentPermissionsObjects As List(Of PermissionListViewItemViewModel)
        Get
            Return _currentPermissionsObjects
        End Get
        Set(ByVal value As List(Of PermissionListViewItemViewModel))
            SetProperty(_currentPermissionsObjects, value, "CurrentPermissionsObjects")
        End Set
    End Property

    Private _currentPluginPermissionsObjects As List(Of PermissionListViewItemViewModel)

    ''' <summary>
    ''' Holds plugin root entries and their child entries in one flat sequence;
    ''' LoadPluginPermmisionsObjects also places each child under its root.
    ''' </summary>
    Public Property CurrentPluginPermissionsObjects As List(Of PermissionListViewItemViewModel)
        Get
            Return _currentPluginPermissionsObjects
        End Get
        Set(ByVal value As List(Of PermissionListViewItemViewModel))
            SetProperty(_currentPluginPermissionsObjects, value, "CurrentPluginPermissionsObjects")
        End Set
    End Property


    ''' <summary>
    ''' userClassIDs must not be Nothing, since the For Each would throw, and must not repeat an ID,
    ''' because Dictionary.Add throws ArgumentException on a duplicate key.
    ''' </summary>
    Public Sub New(ByVal user As ManagedUserClass, ByVal userClassIDs As List(Of Integer))
        _user = user

        ' Maps every requested class ID to the same user object, typed as IManagedUserClass; for
        ' IDs {3, 5} the map is {3 → user, 5 → user}.
        Dim userClassesToAssign As New Dictionary(Of Integer, IManagedUserClass)
        For Each usrClsID As Integer In userClassIDs
            userClassesToAssign.Add(usrClsID, _user)
        Next

        ' An empty ID list skips the repository call entirely rather than passing it an empty map.
        If userClassesToAssign.Count > 0 Then
            g_Permissions.PermissionRepository.AssignUserClassPluginPermmission(userClassesToAssign)
        End If

        ' Assignment happens before both loads, and the built-in list is filled before the plugin
        ' list; neither load reads the other's result.
        LoadPermissionObjects()
        LoadPluginPermmisionsObjects()
        _loading = False
    End Sub

    ''' <summary>
    ''' Builds the built-in entries in a fixed order and publishes them with a single property
    ''' assignment; because a new List is created on every call, it never equals the previous one,
    ''' so PropertyChanged for CurrentPermissionsObjects is raised on every call.
    ''' </summary>
    Private Sub LoadPermissionObjects()
        ' Local flag that is True and never changes here; it is passed unchanged as the final
        ' argument of every entry below.
        Dim _inRemove As Boolean = True
        Dim permissions As New List(Of MireVia.PermissionListViewItemViewModel)
        ' Each entry takes a display name, the user's UserClassPermission, a value of 0, 1 or 2,
        ' five integer codes and five description strings. In every entry, a code of -1 is matched
        ' by Nothing in the same position among the strings, and the texts that are present read
        ' in the order add-style (add, restore, share), view, modify, delete, then one text for
        ' the fifth code.
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Agent Templates", _user.UserClassPermission, 0, -1, 6, 7, 8, -1, Nothing, "View agent template configuration.", "Modify the configuration of an agent template.", "Delete an agent template.", Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Alerts", _user.UserClassPermission, 0, -1, -1, 77, -1, -1, Nothing, Nothing, "Ignore an alert.", Nothing, Nothing, _inRemove))
        ' The third argument is 0, 1 or 2; every entry with 1 follows one with 0 or 1, and every 2
        ' follows a 1 or 2, as with "Delete All" directly after "Alerts". Inserting an entry
        ' between a lower-value line and the higher-value lines after it changes which entry those
        ' lines follow.
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Delete All", _user.UserClassPermission, 1, -1, -1, -1, -1, 79, Nothing, Nothing, Nothing, Nothing, "Delete all alerts.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Clients", _user.UserClassPermission, 0, -1, 9, 10, 11, -1, Nothing, "View client information for an assigned client.", "Modify client information for an assigned client.", "Delete an assigned client.", Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Show/Hide Passwords", _user.UserClassPermission, 1, -1, -1, -1, -1, 51, Nothing, Nothing, Nothing, Nothing, "View or hide client passwords.", _inRemove))
        ' Display names repeat, for example "Show All" here and under several later entries, and
        ' "Tickets" at two levels, so a name alone does not identify an entry.
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Show All", _user.UserClassPermission, 1, -1, -1, -1, -1, 50, Nothing, Nothing, Nothing, Nothing, "Unrestricted access to clients.", _inRemove))
        ' "Computers" uses three codes, in the first, third and fourth positions, with its three
        ' descriptions in the same positions.
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Computers", _user.UserClassPermission, 0, 53, -1, 54, 55, -1, "Restore a retired asset.", Nothing, "Modify name, location and group membership of a computer.", "Delete an agent.", Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Force Update", _user.UserClassPermission, 1, -1, -1, -1, -1, 57, Nothing, Nothing, Nothing, Nothing, "Bypass scheduled updates, and manually initiate an update.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Retired Assets", _user.UserClassPermission, 1, -1, -1, -1, 62, -1, Nothing, Nothing, Nothing, "Delete any retired asset.", Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Show All", _user.UserClassPermission, 1, -1, -1, -1, -1, 56, Nothing, Nothing, Nothing, Nothing, "Unrestricted access to computers.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Contacts", _user.UserClassPermission, 0, -1, 15, 16, 17, -1, Nothing, "View contact information.", "Modify contact information.", "Delete a contact.", Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Database", _user.UserClassPermission, 0, -1, -1, -1, -1, 99, Nothing, Nothing, Nothing, Nothing, "Access to SQLDebugger, and the ability to import and export items from EvvaLin.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Dataviews", _user.UserClassPermission, 0, -1, -1, 35, 36, -1, Nothing, Nothing, "Modify any existing Dataview configuration.", "Delete an existing Dataview configuration.", Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Show All", _user.UserClassPermission, 1, -1, -1, -1, -1, 37, Nothing, Nothing, Nothing, Nothing, "Access any Dataview configuration.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Groups", _user.UserClassPermission, 0, 64, -1, 27, 65, -1, "Add new groups.", Nothing, "Modify group configuration.", "Delete a group.", Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Info", _user.UserClassPermission, 1, -1, -1, 69, -1, -1, Nothing, Nothing, "Modify EDFs in a group.", Nothing, Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Managed Services", _user.UserClassPermission, 1, -1, -1, -1, -1, 70, Nothing, Nothing, Nothing, Nothing, "Modify the managed services associated with a group.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Monitors", _user.UserClassPermission, 1, -1, -1, 68, -1, -1, Nothing, Nothing, "Modify the monitors associated with a group.", Nothing, Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Scheduled Scripts", _user.UserClassPermission, 1, -1, -1, 67, -1, -1, Nothing, Nothing, "Modify the scheduled scripts associated with a group.", Nothing, Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Show All", _user.UserClassPermission, 1, -1, -1, -1, -1, 66, Nothing, Nothing, Nothing, Nothing, "Unrestricted access to any group configuration.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Heads Up Displays", _user.UserClassPermission, 0, -1, 34, 33, -1, -1, Nothing, "View all existing Heads Up Displays.", "Modify all existing Heads Up Displays.", Nothing, Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Internal Monitors", _user.UserClassPermission, 0, 74, -1, 75, 76, -1, "Add new internal monitors.", Nothing, "Modify an internal monitor.", "Delete an internal monitor.", Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Language Pack Editor", _user.UserClassPermission, 0, -1, -1, -1, -1, 90, Nothing, Nothing, Nothing, Nothing, "Unrestricted access to the Language Pack Editor.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Links", _user.UserClassPermission, 0, 5, -1, -1, 96, -1, "Share and add hyperlinks.", Nothing, Nothing, "Delete shared hyperlinks.", Nothing, _inRemove))
        ' An entry may carry no codes and no descriptions at all, as here and for "System
        ' Dashboard" further down, with all five codes -1 and every string Nothing.
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Locations", _user.UserClassPermission, 0, -1, -1, -1, -1, -1, Nothing, Nothing, Nothing, Nothing, Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Show All", _user.UserClassPermission, 1, -1, -1, -1, -1, 52, Nothing, Nothing, Nothing, Nothing, "Unrestricted access to any location configuration.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Managed Services Catalog", _user.UserClassPermission, 0, -1, -1, -1, -1, 91, Nothing, Nothing, Nothing, Nothing, "Add new group managed services.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Navigation Menu", _user.UserClassPermission, 0, -1, -1, 92, -1, -1, Nothing, Nothing, "Modify navigation menus.", Nothing, Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Network Devices", _user.UserClassPermission, 0, -1, -1, 59, 60, -1, Nothing, Nothing, "Modify the configuration, and group membership of a network device.", "Delete a network device.", Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Show All", _user.UserClassPermission, 1, -1, -1, -1, -1, 61, Nothing, Nothing, Nothing, Nothing, "Unrestricted access to any network device.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Patch Manager", _user.UserClassPermission, 0, -1, 88, 89, -1, -1, Nothing, "View patch manager options, and send install commands by groups.", "Modify or apply patches on a group.", Nothing, Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Plugin Manager", _user.UserClassPermission, 0, -1, -1, -1, -1, 97, Nothing, Nothing, Nothing, Nothing, "Access to the Plugin Manager.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Probe Templates", _user.UserClassPermission, 0, -1, -1, -1, -1, 46, Nothing, Nothing, Nothing, Nothing, "View all existing probe template configurations.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Quick Connect", _user.UserClassPermission, 0, -1, -1, -1, -1, 112, Nothing, Nothing, Nothing, Nothing, "Access Quick Connect.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Remote Monitors", _user.UserClassPermission, 0, 71, -1, -1, 72, -1, "Add a new remote monitor.", Nothing, Nothing, "Delete a remote monitor.", Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Reports", _user.UserClassPermission, 0, 43, 12, 13, 14, -1, "Add new reports.", "View and print a report.", "Modify a report.", "Delete a report.", Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("RSS Feed", _user.UserClassPermission, 0, -1, 94, 95, -1, -1, Nothing, "View RSS Feed panel.", "Modify RSS Feed panel content.", Nothing, Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Scripts", _user.UserClassPermission, 0, -1, 24, 25, 26, -1, Nothing, "View scripts.", "Modify scripts.", "Delete scripts.", Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Schedule Scripts", _user.UserClassPermission, 1, -1, -1, 48, -1, -1, Nothing, Nothing, "Modify existing scripts.", Nothing, Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Searches", _user.UserClassPermission, 0, -1, -1, 86, 87, -1, Nothing, Nothing, "Modify existing searches.", "Delete an existing search.v", Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Send Commands", _user.UserClassPermission, 1, -1, -1, -1, -1, 85, Nothing, Nothing, Nothing, Nothing, "Send commands via Search.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Security Config", _user.UserClassPermission, 0, -1, -1, -1, -1, 2, Nothing, Nothing, Nothing, Nothing, "Unrestricted access to configure security classes.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Server Status", _user.UserClassPermission, 0, -1, -1, -1, -1, 100, Nothing, Nothing, Nothing, Nothing, "Access Server Status through the Tools menu on the Control Center.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Solution Center", _user.UserClassPermission, 0, -1, -1, -1, -1, 98, Nothing, Nothing, Nothing, Nothing, "Access to the Solution Center.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Super Admin", _user.UserClassPermission, 0, -1, -1, -1, -1, 0, Nothing, Nothing, Nothing, Nothing, "Global unrestricted access.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("System Config", _user.UserClassPermission, 0, -1, -1, -1, -1, 1, Nothing, Nothing, Nothing, Nothing, "Unrestricted access to configure the EvvaLin system.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("System Dashboard", _user.UserClassPermission, 0, -1, -1, -1, -1, -1, Nothing, Nothing, Nothing, Nothing, Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Config", _user.UserClassPermission, 1, -1, -1, -1, -1, 109, Nothing, Nothing, Nothing, Nothing, "Access to the Config options in the System Dashboard.", _inRemove))
        ' Entries with 2 follow the "Config" entry with 1, and their descriptions begin with
        ' "Access to the Config >".
        permissions.Add(New MireVia.PermissionListViewItemViewModel("App Lists", _user.UserClassPermission, 2, -1, -1, -1, -1, 110, Nothing, Nothing, Nothing, Nothing, "Access to the Config > App Lists options in the System Dashboard.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Event Blacklist", _user.UserClassPermission, 2, -1, -1, -1, -1, 111, Nothing, Nothing, Nothing, Nothing, "Access to the Config > Blacklist options in the System Dashboard.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Management", _user.UserClassPermission, 1, -1, -1, -1, -1, 30, Nothing, Nothing, Nothing, Nothing, "Access to the Management and Export sections of the System Dashboard.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Auditing", _user.UserClassPermission, 2, -1, -1, -1, -1, 102, Nothing, Nothing, Nothing, Nothing, "Access to the Management > Audit options in the System Dashboard.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Offline Computers", _user.UserClassPermission, 2, -1, -1, -1, -1, 106, Nothing, Nothing, Nothing, Nothing, "Access to the Management > Offline Computers options in the System Dashboard.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Out-Dated", _user.UserClassPermission, 2, -1, -1, -1, -1, 105, Nothing, Nothing, Nothing, Nothing, "Access to the Management Out-Dated options in the System Dashboard.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Remote Commands", _user.UserClassPermission, 2, -1, -1, -1, -1, 103, Nothing, Nothing, Nothing, Nothing, "Access to the Management > Remote Commands options in the System Dashboard.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Schedule Client Scripts", _user.UserClassPermission, 2, -1, -1, -1, -1, 107, Nothing, Nothing, Nothing, Nothing, "Access to the Management > Schedules Client Scripts options in the System Dashboard.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Service Logs", _user.UserClassPermission, 2, -1, -1, -1, -1, 104, Nothing, Nothing, Nothing, Nothing, "Access to the Management > Service Logs options in the System Dashboard.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("OverView", _user.UserClassPermission, 1, -1, -1, -1, -1, 32, Nothing, Nothing, Nothing, Nothing, "Access Overview section of the System Dashboard.", _inRemove))
        ' "Tickets" appears twice in a row with different third arguments, 1 then 0, and different
        ' codes.
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Tickets", _user.UserClassPermission, 1, -1, -1, -1, -1, 28, Nothing, Nothing, Nothing, Nothing, "Access Ticketing section of the  System Dashboard.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Tickets", _user.UserClassPermission, 0, 3, 80, 81, 82, -1, "Add new ticket through the Control Center.", "View assigned tickets, or tickets associated to authorized computers.", "Modify assigned tickets, or tickets associated to authorized computers.", "Delete a ticket.", Nothing, _inRemove))
        ' The only entry here whose non -1 code (83) has no description string; every other non -1
        ' code in the list has a matching text.
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Ticket Requests", _user.UserClassPermission, 1, -1, -1, -1, -1, 83, Nothing, Nothing, Nothing, Nothing, Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Timesheet Approval", _user.UserClassPermission, 0, -1, -1, -1, -1, 29, Nothing, Nothing, Nothing, Nothing, "View Time and Timers section of the System Dashboard.", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Tools and Tweaks", _user.UserClassPermission, 0, -1, 21, 22, 23, -1, Nothing, "View installable tools, if granted access to tool.", "Modify tool.", "Delete tool.", Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Users", _user.UserClassPermission, 0, -1, 18, 19, 20, -1, Nothing, "View user configuration (Administrator only).", "Modify user configuration (Administrator only).", "Delete a user configuration (Administrator only).", Nothing, _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("Show All", _user.UserClassPermission, 1, -1, -1, -1, -1, 39, Nothing, Nothing, Nothing, Nothing, "View all existing user configurations (Administrator only).", _inRemove))
        permissions.Add(New MireVia.PermissionListViewItemViewModel("User Classes", _user.UserClassPermission, 0, 40, 114, 41, 115, -1, "Add new user class configuration (Administrator only).", "Access the User Class Manager. Also requred to add/remove User Classes from a User (must have User edit as well)", "Modify user class configurations (Administrator only).", " Delete a User Class from the system via the user class manager.", Nothing, _inRemove))
        ' Assigning through the property rather than the field is what raises PropertyChanged;
        ' writing _currentPermissionsObjects directly would leave bound views showing the old
        ' list.
        CurrentPermissionsObjects = permissions
    End Sub

    ''' <summary>
    ''' For each enabled plugin row, adds a root entry and, if the plugin registered custom
    ''' permissions, one child entry per permission; the result is published with one property
    ''' assignment, which raises PropertyChanged each call because the list is always new.
    ''' </summary>
    Private Sub LoadPluginPermmisionsObjects()
        Dim plugPermissions As New List(Of MireVia.PermissionListViewItemViewModel)

        For Each pRow As DataRow In g_Permissions.PermissionRepository.GetEnabledPlugins()
            ' The row's GUID column is read as text and parsed; text not in a GUID format makes
            ' New Guid throw FormatException and aborts the whole load.
            Dim pluginGuid As Guid = New Guid(pRow("GUID").ToString)

            ' The root entry uses key 0 paired with the plugin's Name column, so it is built by
            ' the same constructor form as the plugin's own permissions.
            Dim rootKVP As New KeyValuePair(Of Integer, String)(0, pRow("Name").ToString)
            Dim rootPerm As New MireVia.PermissionListViewItemViewModel(rootKVP, _user, pluginGuid, Nothing, True)
            plugPermissions.Add(rootPerm)

            ' Plugins without an entry in CustomPermissionPlugins get only their root entry, with
            ' ExpandButtonVisibility left as the constructor set it.
            If objPlugin.CustomPermissionPlugins.ContainsKey(pluginGuid) Then
                ' DirectCast throws InvalidCastException if the registered object does not
                ' implement ICustomPermissions; each key and name pair becomes one child.
                For Each kvp As KeyValuePair(Of Integer, String) In DirectCast(objPlugin.CustomPermissionPlugins(pluginGuid), EvvaLin.Interfaces.ICustomPermissions).Permissions
                    Dim perm As New MireVia.PermissionListViewItemViewModel(kvp, _user, pluginGuid, Nothing, True)
                    ' Each child goes into the flat list and into its root's Children, so it is
                    ' reachable twice; a plugin with two permissions adds three items to
                    ' plugPermissions (root, then both children) and two to rootPerm.Children.
                    plugPermissions.Add(perm)
                    rootPerm.Children.Add(perm)
                    ' Set inside the loop, so it runs once per child; a root becomes visible only
                    ' when at least one child was added.
                    rootPerm.ExpandButtonVisibility = Windows.Visibility.Visible
                Next
            End If
        Next
        ' With no enabled plugin rows the published list is empty rather than Nothing.
        CurrentPluginPermissionsObjects = plugPermissions
    End Sub

End Class
End Namespace
