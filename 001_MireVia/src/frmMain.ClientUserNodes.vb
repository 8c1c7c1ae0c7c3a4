' Rebuilds the main tree view's client, location, contact, link, user and app branches from cached
' DataSets, and refills the related menus and lookup caches along the way. FillClientNode works in
' three passes in a fixed order. Clients come first, then locations and then contacts, and the
' later passes attach to client nodes found through objCache.SavedNodes and read the client names
' cached by the first pass. Each routine clears its branch, menus and cache collections before
' reading rows, gathers new top-level nodes in an ArrayList and adds them with a single AddRange
' at the end. The routines depend on fixed positions in treeMain, such as Nodes(5) for clients,
' Nodes(4) for loose contacts and Nodes(1).Nodes(10) for links.
#Region " Imports "

Imports System.Collections.Generic
Imports System.Diagnostics.CodeAnalysis
Imports System.Runtime.InteropServices
Imports Microsoft.Win32.SafeHandles
Imports IPWorksSSNMPLib
Imports EvvaLin.Data
Imports EvvaLin.DataEngine
Imports EvvaLin.Drawing
Imports EvvaLinCommon
Imports System.Text
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices
Imports EvvaLin.CrowdinIntegration.Attributes
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.CrowdinIntegration

#End Region '<--- Region: Imports

Partial Public Class frmMain
    Inherits Form

#Region " Windows Form Designer generated code "

#End Region '<--- Windows Form Designer generated code

#Region " Class Variables "


#End Region '<--- Region: Class Variables

#Region " Build Menu Trees "

    ''' <summary>
    ''' Rebuilds the client branch together with its location and contact children. It also rebuilds
    ''' the four out-of-office submenus and the client, location and contact caches, and refills the
    ''' client permission table. The ID lists and counters filled in the client pass are read by the
    ''' later passes, so the three passes must keep this order.
    ''' </summary>
    Private Sub FillClientNode(ByRef objDB As db)

        Dim rootNum As Integer = 5
        ' Sets the icon on the same root node that rootNum addresses.
        treeMain.Nodes(5).ImageIndex = 29
        treeMain.Nodes(5).SelectedImageIndex = 29
        treeMain.Nodes(rootNum).Nodes.Clear()

        ' The four submenus split clients by the first letter of their name (A-F, G-M, N-S, T-Z).
        ' All four are emptied here so that a rebuild does not duplicate entries.
        StatusMenu_OutOffice_AF.MenuItems.Clear()
        StatusMenu_OutOffice_GM.MenuItems.Clear()
        StatusMenu_OutOffice_NS.MenuItems.Clear()
        StatusMenu_OutOffice_TZ.MenuItems.Clear()

        g_SelectedComputers.Clear()

        Dim arrContacts As Collections.ArrayList
        Dim arrClients As Collections.ArrayList

        Dim treeCIDs As TreeNode()
        Dim d As DataSet
        ' Location and contact rows look up their parent client node in this table.
        Dim hashClientNodes As Hashtable = objCache.SavedNodes
        objCache.Clients.Clear()
        objCache.ClientList.Clear()
        m_ClientCount = 0
        m_LocationCount = 0

        ' Both permission tables are emptied here. The client pass below adds one ClientPerm entry
        ' for every client row, including rows that get no tree node.
        g_Permissions.ComputerPerm.Clear()
        g_Permissions.ClientPerm.Clear()

        arrContacts = New ArrayList
        arrClients = New ArrayList
        Try
            d = objCache.RSClients
            If d IsNot Nothing Then
                If d.Tables(0).Rows.Count > 0 Then
                    For Each r As DataRow In d.Tables(0).Rows
                        ' A row gets a tree node when the DisableClients setting is on or when bit
                        ' value 2 of Flags is clear. Otherwise its ID goes to arrContacts, so that
                        ' its contacts are kept out of the loose contacts branch later.
                        If CBool(objConfig.Windows("DisableClients")) Or (CInt(r("Flags")) And 2) = 0 Then
                            ' When the preferred list is not "0" and OnlyPrimaryClients is set,
                            ' clients missing from the list are treated like flagged ones. Commas
                            ' are wrapped around both sides so that IDs match whole. With a CSV of
                            ' "3,7", client 7 finds ",7," inside ",3,7,", but client 17 does not.
                            If SqlHelper.IntegerListToCSV(g_Permissions.User.PreferredClients) <> "0" AndAlso OnlyPrimaryClients AndAlso Not ("," & SqlHelper.IntegerListToCSV(g_Permissions.User.PreferredClients) & ",").Contains("," & r("clientID").ToString() & ",") Then
                                arrContacts.Add(CInt(r("clientID")))
                            Else
                                m_ClientCount += 1
                                Dim clientname As String
                                If bShowIDs Then
                                    clientname = r("Name").ToString & " (" & r("clientID").ToString & ")"
                                Else
                                    clientname = r("Name").ToString
                                End If
                                ' The ID stands in for a blank name. With bShowIDs on, the text
                                ' already ends in " (id)" and so is never blank.
                                If clientname = "" Then clientname = r("clientID").ToString
                                Dim tNode As TreeNode = New TreeNode(clientname)
                                With tNode
                                    .Tag = r("clientID")
                                    .ImageIndex = 30
                                    .SelectedImageIndex = 30
                                End With

                                ' Client nodes are only gathered here; they are added to the tree
                                ' in one AddRange after all three passes.
                                arrClients.Add(tNode)

                                'add contacts node
                                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ShowContacts) Then
                                    ' The contacts folder is the first child of the client node,
                                    ' because locations are added after it. The contacts pass
                                    ' depends on this when it takes Nodes.Item(0).
                                    With tNode.Nodes.Add(FormLocalizer.GetString("Global.Contacts"))
                                        .Tag = 71
                                        .ImageIndex = 27
                                        .SelectedImageIndex = 27
                                        ' A placeholder child gives the collapsed node an expand
                                        ' marker before its real children are loaded.
                                        .Nodes.Add("HOLDER")
                                        .Collapse()
                                    End With
                                End If
                                ' Registers the client node in the cache under its client ID.
                                objCache.AddNode(CInt(r("ClientID")), clsCache.NodeType.Clients, tNode)

                                Try
                                    ' This has its own Try, so a failure here logs without losing
                                    ' the node that was already built.
                                    If Not CBool(objConfig.Prop("DisableOutOfOffice", "False")) Then
                                        ' Sorts by the character code of the lowercased first
                                        ' letter: up to 102 ("f") goes to A-F, which also catches
                                        ' digits and punctuation. 103-109 is g-m, 110-115 is n-s,
                                        ' and any higher code goes to T-Z. An empty name makes
                                        ' Substring throw, which is logged below.
                                        Select Case Asc(r("Name").ToString.Substring(0, 1).ToLower())
                                            Case Is <= 102
                                                ' The menu text carries the client ID after a Chr(0)
                                                ' separator, next to the visible name.
                                                StatusMenu_OutOffice_AF.MenuItems.Add(r("Name").ToString & Chr(0) & r("clientID").ToString, New EventHandler(AddressOf OutOfOfficeClick))
                                            Case 103 To 109
                                                StatusMenu_OutOffice_GM.MenuItems.Add(r("Name").ToString & Chr(0) & r("clientID").ToString, New EventHandler(AddressOf OutOfOfficeClick))
                                            Case 110 To 115
                                                StatusMenu_OutOffice_NS.MenuItems.Add(r("Name").ToString & Chr(0) & r("clientID").ToString, New EventHandler(AddressOf OutOfOfficeClick))
                                            Case Else
                                                StatusMenu_OutOffice_TZ.MenuItems.Add(r("Name").ToString & Chr(0) & r("clientID").ToString, New EventHandler(AddressOf OutOfOfficeClick))
                                        End Select
                                    End If
                                Catch ex As Exception
                                    g_Logger.LogEventHandler("FillCLientNodes.StatusMenu_OutOffice", ex)
                                End Try
                            End If
                        Else
                            ' Flagged clients with DisableClients off also get no node; only their
                            ' ID is recorded for the contacts pass.
                            arrContacts.Add(CInt(r("clientID")))
                        End If '<--- End IF: Client Disabled Check

                        ' Every client row is cached here, whether or not it got a node. An
                        ' exception at this point leaves the whole loop, because the only handler
                        ' is the outer one at the end of the client pass.
                        objCache.Clients.Add(CInt(r("clientID")), r("Name").ToString)
                        objCache.ClientList.Add(r("Name").ToString() & Chr(0) & CInt(r("clientid")))

                        Dim cid As Integer
                        cid = CInt(r("ClientID"))
                        ' A NULL permission is stored as 0.
                        If Not r.IsNull("Permission") Then
                            g_Permissions.ClientPerm.Add(cid, Convert.ToInt64(r("Permission")))
                        Else
                            g_Permissions.ClientPerm.Add(cid, 0)
                        End If
                    Next '<--- End For: Row
                End If '<--- End DataSet Row Count Check
                ' Disposal errors are ignored so that the location pass still runs.
                Try
                    d.Dispose()
                Catch
                End Try
            End If '<--- End DataSet Check
        Catch ex As Exception

            g_Logger.LogEventHandler("FillCLientNodes6 ", ex)
        End Try

        '==========================================================================================
        'Fill locations
        '==========================================================================================
        Try
            setStatus("Filling Locations")
            objCache.Locations.Clear()
            objCache.LocationClientID.Clear()
            objCache.LocationsList.Clear()
            d = objCache.RSLocations
            If d IsNot Nothing Then
                If d.Tables(0).Rows.Count > 0 Then
                    ' Each location row has its own Try, so one bad row is logged and the rest
                    ' still load.
                    For Each r As DataRow In d.Tables(0).Rows
                        Try
                            m_LocationCount += 1
                            Dim locname As String
                            If bShowIDs Then
                                locname = r("Name").ToString & " (" & r("locationID").ToString & ")"
                            Else
                                locname = r("Name").ToString
                            End If

                            Dim clientnode As TreeNode
                            ' Parent clients are looked up by clientID + 0.1. A location whose
                            ' client has no saved node is still cached below but gets no tree
                            ' node.
                            If hashClientNodes.ContainsKey(CInt(r("clientID")) + 0.1) Then
                                clientnode = CType(hashClientNodes.Item(CInt(r("clientID")) + 0.1), TreeNode)
                            Else
                                clientnode = Nothing
                            End If

                            ' Locations are cached even when they get no node.
                            objCache.Locations.Add(CInt(r("locationID")), r("Name").ToString)
                            objCache.LocationClientID.Add(CInt(r("locationID")), r("ClientID").ToString)
                            ' The entry reads "ClientName-LocationName", then Chr(0), then the
                            ' location ID. It needs the client name cached in the first pass.
                            objCache.LocationsList.Add(objCache.Clients.Item(CInt(r("ClientID"))).ToString & "-" & r("Name").ToString & Chr(0) & CInt(r("locationID")))

                            ' clientnode is reused: after Add it refers to the new location node,
                            ' not to the client.
                            If Not clientnode Is Nothing Then
                                clientnode = clientnode.Nodes.Add(locname)
                                With clientnode
                                    .Tag = r("locationID")
                                    .ImageIndex = 31
                                    .SelectedImageIndex = 31
                                    .Nodes.Add("HOLDER")
                                    .Collapse()
                                End With
                                objCache.AddNode(CInt(r("locationID")), clsCache.NodeType.Locations, clientnode)
                            End If
                        Catch ex As Exception
                            g_Logger.LogEventHandler("Error in FillCLientNodes filling locations.", ex)
                        End Try
                    Next '<--- End Row
                End If '<--- End Row Count Check
                Try
                    d.Dispose()
                Catch
                End Try

            End If '<--- End DataSet Check

        Catch ex As Exception
            g_Logger.LogEventHandler("FillCLientNodes4 ", ex)
        End Try

        '==========================================================================================
        'Fill contacts
        '==========================================================================================
        Try
            setStatus("Filling Contacts")
            objCache.Contacts.Clear()
            ' Root 4 holds contacts that are not placed under a client node.
            treeMain.Nodes(4).Nodes.Clear()

            ' When ShowContacts is off, this pass only empties the contacts cache and root 4. This
            ' matches the client pass, which adds contact folders only with the same permission.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ShowContacts) Then
                d = objCache.RSContacts

                If d IsNot Nothing Then
                    If d.Tables(0).Rows.Count > 0 Then
                        For Each r As DataRow In d.Tables(0).Rows
                            Try
                                Dim tNode As TreeNode = Nothing
                                ' Contacts of a client that has a node go into that client's
                                ' contacts folder, its first child. Contacts with client ID 0, or
                                ' whose client was not set aside in arrContacts, go under root 4.
                                ' Contacts of set-aside clients get no node but are still cached.
                                If hashClientNodes.ContainsKey(CInt(r("ClientID")) + 0.1) Then
                                    tNode = CType(hashClientNodes.Item(CInt(r("ClientID")) + 0.1), TreeNode)
                                    tNode = tNode.Nodes.Item(0)
                                ElseIf (CInt(r("clientID")) = 0) OrElse (Not arrContacts.Contains(CInt(r("clientID")))) Then
                                    tNode = treeMain.Nodes(4)
                                End If

                                If Not (tNode Is Nothing) Then
                                    Dim t As String = ""

                                    If bShowIDs Then
                                        t = r("FirstName").ToString & " " & r("LastName").ToString & " (" & r("ContactID").ToString & ")"
                                    Else
                                        t = r("FirstName").ToString & " " & r("LastName").ToString
                                    End If

                                    tNode = tNode.Nodes.Add(t)
                                    With tNode
                                        .Tag = CInt(r("ContactID"))
                                        .ImageIndex = 28
                                        .SelectedImageIndex = 28
                                    End With
                                    objCache.AddNode(CInt(r("ContactID")), clsCache.NodeType.Contacts, tNode)
                                End If
                                ' The cache entry is the plain "First Last" name, without the ID
                                ' suffix used for display.
                                objCache.Contacts.Add(CInt(r("ContactID")), r("FirstName").ToString & " " & r("LastName").ToString)
                            Catch ex As Exception
                                g_Logger.LogEventHandler("Error in FillCLientNodes filling Contacts", ex)
                            End Try
                        Next '<--- End Row
                    End If '<--- End Row Count Check

                    Try
                        d.Dispose()
                    Catch
                    End Try

                End If '<--- End DataSet Check
            End If '<--- End System Access Check
        Catch ex As Exception
            g_Logger.LogEventHandler("FillCLientNodes ", ex)
        End Try


        ' Create Arrays of TreeNode's to add to our TopLevel Nodes
        treeCIDs = New TreeNode(arrClients.Count - 1) {}
        ' With no clients, the array has length 0 and AddRange adds nothing.
        arrClients.CopyTo(treeCIDs, 0)

        treeMain.Nodes(rootNum).Nodes.AddRange(treeCIDs)
        treeMain.Nodes(rootNum).Expand()


    End Sub


    ''' <summary>
    ''' Rebuilds the links branch and LinksMenu. Rows are grouped by column 3, with column 1 as the
    ''' title and column 2 as the link stored in the Tag. Any failure in a row or in the whole
    ''' routine is swallowed without logging.
    ''' </summary>
    Private Sub fillLinkNodes(ByRef objDB As db)

        Dim arrLinks As Collections.ArrayList
        Dim treeLinks As TreeNode()

        Try
            Dim GroupID As Integer = 0
            Dim LinksRegionNum As Integer = 24
            Dim d As DataSet

            Dim t As TreeNode

            ' t starts as the links root itself. If the first row's group matches the root's text,
            ' ignoring case, those links go straight under the root and LinksMenu.
            t = treeMain.Nodes(1).Nodes(10)
            Dim LinkIconMenu As MenuItem = LinksMenu

            arrLinks = New ArrayList
            t.Nodes.Clear()
            LinkIconMenu.MenuItems.Clear()

            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ShowLinks) Then
                d = objCache.RSLinks
                If d IsNot Nothing Then
                    If d.Tables(0).Rows.Count > 0 Then
                        For Each r As DataRow In d.Tables(0).Rows
                            Try
                                ' A new group node and submenu are started whenever the group name
                                ' differs from the current one. Rows therefore need to arrive
                                ' sorted by group: groups "Docs, Docs, Tools, Docs" produce three
                                ' groups, with "Docs" appearing twice.
                                If t.Text.ToLower <> (r(3).ToString.ToLower) Then
                                    t = New TreeNode(r(3).ToString())
                                    t.ImageIndex = 2
                                    t.SelectedImageIndex = 2
                                    arrLinks.Add(t)
                                    ' Later links of this group go into the new submenu.
                                    LinkIconMenu = (LinksMenu.MenuItems.Add(r(3).ToString()))
                                End If

                                With t.Nodes.Add(r(1).ToString())
                                    .ImageIndex = 3
                                    .SelectedImageIndex = 3
                                    .Tag = r(2).ToString
                                End With

                                ' The menu text carries the title, then Chr(0), then the
                                ' URL-encoded link.
                                Dim menuitm As New MenuItem(r(1).ToString() & Chr(0) & Web.HttpUtility.UrlEncode(r(2).ToString), New EventHandler(AddressOf MenuLink_Click))

                                LinkIconMenu.MenuItems.Add(menuitm)
                            Catch
                            End Try
                        Next '<--- End Row
                    End If '<--- End Row Count Check

                    Try
                        d.Dispose()
                    Catch
                    End Try

                End If '<--- End DataSet Check
                treeLinks = New TreeNode(arrLinks.Count - 1) {}
                arrLinks.CopyTo(treeLinks, 0)
                treeMain.Nodes(1).Nodes(10).Nodes.AddRange(treeLinks)
            End If '<--- End System Access Check
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the users branch in two steps. Folders are read first and indexed by ID in
    ''' hashFolders. Users then go under their folder or, failing that, at top level.
    ''' </summary>
    Private Sub fillUserNodes(ByRef objDB As db)

        Dim arrUsers As Collections.ArrayList
        Try
            Dim t As TreeNode
            Dim treeUsers As TreeNode()
            Dim d As DataSet
            Dim hashFolders As Hashtable

            arrUsers = New ArrayList
            ' The list is cleared even without BrowseUsers, so users lose the branch's contents.
            t = treeMain.Nodes(2).Nodes(0)
            t.Nodes.Clear()

            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.BrowseUsers) Then

                hashFolders = New Hashtable
                hashFolders.Clear()

                d = objCache.RSUserFolders
                If d IsNot Nothing Then
                    If d.Tables(0).Rows.Count > 0 Then
                        For Each r As DataRow In d.Tables(0).Rows
                            Try
                                Dim tNode As TreeNode = New TreeNode(r(0).ToString)
                                With tNode
                                    .Tag = r(1).ToString
                                    .ImageIndex = 93
                                    .SelectedImageIndex = 93
                                End With
                                arrUsers.Add(tNode)
                                ' The node is listed before the index entry is added. A repeated
                                ' folder ID still shows as a folder, but its users attach to the
                                ' first folder with that ID.
                                hashFolders.Add(CInt(r(1)), tNode)
                            Catch
                            End Try
                        Next
                    End If '<--- End Row Count Check
                End If
                Try
                    d.Dispose()
                Catch
                End Try


                d = objCache.RSUsers
                If d IsNot Nothing Then
                    If d.Tables(0).Rows.Count > 0 Then

                        For Each r As DataRow In d.Tables(0).Rows
                            Try
                                Dim uname As String = r(0).ToString
                                If bShowIDs Then
                                    uname = uname & " (" & r(1).ToString & ")"
                                End If
                                Dim tNode As TreeNode
                                ' Users with FolderID 0 or an unknown folder go to the top level.
                                ' A NULL FolderID makes CInt throw, and the empty Catch drops that
                                ' user.
                                If CInt(r("FolderID")) > 0 AndAlso hashFolders.ContainsKey(CInt(r("FolderID"))) Then
                                    tNode = CType(hashFolders(CInt(r("FolderID"))), TreeNode).Nodes.Add(uname)
                                Else
                                    tNode = New TreeNode(uname)
                                    arrUsers.Add(tNode)
                                End If
                                With tNode
                                    .Tag = r(1).ToString
                                    .ImageIndex = 15
                                    .SelectedImageIndex = 15
                                End With
                                ' User nodes are cached under the numeric user ID, whether they
                                ' sit in a folder or at top level.
                                objCache.AddNode(CInt(r(1)), clsCache.NodeType.Users, tNode)
                            Catch
                            End Try
                        Next '<--- End Row
                    End If '<--- End Row Count Check
                End If '<--- End DataSet Check
                Try
                    d.Dispose()
                Catch
                End Try

                ' Create Arrays of TreeNode's to add to our TopLevel Nodes
                treeUsers = New TreeNode(arrUsers.Count - 1) {}
                arrUsers.CopyTo(treeUsers, 0)

                ' The folders and top-level users are added together, so folders appear first in
                ' row order.
                t.Nodes.AddRange(treeUsers)

            End If '<--- End System Access Check
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the app store branch and the install menu from the cached app rows. It also caches
    ''' each app's full row by name and each app's name by ID.
    ''' </summary>
    Private Sub fillAppsNodes(ByRef objDB As db)
        Dim Root As TreeNode = treeMain.Nodes(2).Nodes(1)


        Root.ImageIndex = 16
        Root.SelectedImageIndex = 16

        Dim treeApps As TreeNode()

        Try
            Dim d As DataSet
            Dim t As String
            Dim c As TreeNode
            Dim h As Hashtable
            Dim arrApps As Collections.ArrayList
            arrApps = New ArrayList
            Root.Nodes.Clear()

            ' The menu is cleared before the permission check, so users without ManageAppStore end
            ' up with an empty, hidden menu.
            mnuInstallApp.MenuItems.Clear()

            ' Leaving the Try here still runs the visibility update at the end, so the emptied menu
            ' is hidden. AvailableApps and AppNames keep their old contents.
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageAppStore) Then
                Exit Try
            End If

            objCache.AvailableApps.Clear()
            objCache.AppNames.Clear()

            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageAppStore) Then

                d = objCache.RSApps
                If d IsNot Nothing Then

                    If d.Tables(0).Rows.Count > 0 Then
                        For Each r As DataRow In d.Tables(0).Rows
                            Try
                            h = New Hashtable
                            ' Every column is copied as a string, with NULL stored as "". A row
                            ' that then fails CInt on AppID, or repeats a name or ID, is logged
                            ' and skipped. Cache entries added for it before the failure remain,
                            ' and the other apps are still listed.
                            For i As Integer = 0 To d.Tables(0).Columns.Count - 1
                                If r.IsNull(i) Then
                                    h.Add(d.Tables(0).Columns(i).ColumnName, "")
                                Else
                                    h.Add(d.Tables(0).Columns(i).ColumnName, r(i).ToString)
                                End If
                            Next
                            ' The whole row's column values, held in a Hashtable, are stored under
                            ' the app name.
                            objCache.AvailableApps.Add(h("Name"), h)
                            ' Maps AppID to name. This is the lookup that fails when a row repeats
                            ' an ID.
                            objCache.AppNames.Add(CInt(h("AppID")), h("Name"))
                            t = h("Name").ToString

                            If bShowIDs Then
                                t = t & " (" & h("AppID").ToString & ")"
                            End If
                            c = New TreeNode(t)

                            With c
                                ' The tree node carries the numeric AppID, while the menu item
                                ' below is identified only by the app name.
                                .Tag = CInt(h("AppID"))
                                .ImageIndex = 17
                                .SelectedImageIndex = 17
                            End With
                            arrApps.Add(c)

                            mnuInstallApp.MenuItems.Add(h("Name").ToString, New EventHandler(AddressOf MenuHandler))
                            Catch ex As Exception
                                g_Logger.LogEventHandler("Error in fillAppsNodes filling apps.", ex)
                            End Try
                        Next
                    End If '<--- End Row Count Check
                    Try
                        d.Dispose()
                    Catch
                    End Try

                End If '<--- End Dataset Check
                d = Nothing

                ' With no apps, an empty array is created and nothing is added.
                treeApps = New TreeNode(arrApps.Count - 1) {}
                arrApps.CopyTo(treeApps, 0)
                arrApps = Nothing
                Root.Nodes.AddRange(treeApps)
            End If
        Catch ex As Exception
            g_Logger.LogEventHandler("fillAppsNodes ", ex)
        End Try

        ' Runs after every path, including the early exit and logged errors. An empty install menu
        ' is hidden and a filled one is shown.
        mnuInstallApp.Visible = mnuInstallApp.MenuItems.Count > 0

    End Sub

#End Region '<--- Region: Build Menu Trees

End Class
