Imports System.IO
Imports EvvaLin.Interfaces
Imports EvvaLinCommon
Public Class ucPasswords
    ''' <summary>
    ''' Database connection for every query in this control, taken from the shared objdbfrm when it
    ''' is not already set and cleared on dispose; Menu_Handler and MakeURL do nothing while it is
    ''' Nothing.
    ''' </summary>
    Private m_objDB As db
    ''' <summary>
    ''' Client, location and filter from the last accepted LoadPasswords call, kept so that menu
    ''' actions can reload the same view after they change data.
    ''' </summary>
    Private m_ClientID As Integer
    Private m_LocationID As Integer
    Private m_SQLWhere As String

    ''' <summary>
    ''' Raised at the end of Menu_Handler with the original sender and args, only when the chosen
    ''' action finished without an exception.
    ''' </summary>
    Public Event MenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Saves the list layout only if the user ticked the save-on-exit option, then drops the
    ''' references held by this control.
    ''' </summary>
    Private Sub ucPasswords_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If lstPasswords.SaveSettingsOnExitToolStripMenuItem.Checked Then
            lstPasswords.SaveListInfo()
        End If
        m_objDB = Nothing
        m_ClientID = Nothing
        m_LocationID = Nothing
        m_SQLWhere = Nothing
    End Sub

    Private Sub ucPasswords_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Without the shared connection the list menus are never linked.
        If objdbfrm Is Nothing Then Exit Sub
        If m_objDB Is Nothing Then
            m_objDB = objdbfrm
        End If
        LabListview_LinkMenus(lstPasswords, "", "", "", 0, 0, "", "")
    End Sub

    ''' <summary>
    ''' Builds the list's query from the arguments and refills the list. Other methods call it again
    ''' with the stored fields after they add, edit, delete, import or toggle entries.
    ''' </summary>
    Public Sub LoadPasswords(ByVal clientID As Integer, Optional ByVal locationID As Integer = 0, Optional ByVal sqlWhere As String = "")
        If m_objDB Is Nothing Then
            m_objDB = modMain.objdbfrm
        End If
        ' A non-positive client returns before the stored fields change, so later menu reloads
        ' still use the previous client.
        If clientID <= 0 Then
            Exit Sub
        End If
        If m_objDB Is Nothing Then Exit Sub
        m_ClientID = clientID
        m_LocationID = locationID
        m_SQLWhere = sqlWhere
        Dim props As ILabListView.LabListViewProperties = Nothing
        Dim passwordField As String = ""

        ' The visible Password column shows the masked literal unless the ShowPasswords setting is
        ' on and the user also holds the show-passwords permission. Otherwise it decrypts with a
        ' key hashed from a space plus clientID + 1. For example, client 41 uses SHA(' 42').
        If Not CBool(objConfig.Windows("ShowPasswords")) Then
            passwordField = "'****************'"
        Else
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ModuleAccess_ShowPasswords) Then
                passwordField = "convert(AES_DECRYPT(Password;;SHA(' " & CStr(clientID + 1) & "')) using utf8)"
            Else
                passwordField = "'****************'"
            End If
        End If
        props.fieldlist = "PasswordID,passwords.Title as `Title`,passwords.UserName as `User Name`,URL," & passwordField & " as `Password`,passwords.Notes as `Notes`,passwords.ExpireDate as `Expire Date`,passwords.Last_User as `Last User`,passwords.Last_Date as `Last Date`"
        props.columnlist = "Title,User Name,Password,URL,Notes"
        ' The hidden list decrypts the password whatever the display setting. Copy Password and
        ' the %password% placeholder in MakeURL read it from the Hidden_Password subitem, not from
        ' the visible column.
        props.hiddenlist = "passwords.LocationID as `Hidden_LocationID`,passwords.ClientID as `Hidden_ClientID`,convert(AES_DECRYPT(Password;;SHA(' " & CStr(clientID + 1) & "')) using utf8) as `Hidden_Password`"
        props.body = "from Passwords"
        ' The caller's filter is passed through unchanged; an empty string adds no condition of
        ' its own here.
        props.where = sqlWhere
        props.idColumn = "passwords.PasswordID"
        props.groupField = "ClientID"
        props.sortField = "LocationID"
        props.sortOrder = 0
        props.filterControl = ""
        props.formatControl = ""
        props.iconControl = ""
        props.imageList = objFrmMain.imgListNav
        ' Layout settings are keyed by the hosting form's name, so each form that hosts this
        ' control keeps its own column layout.
        props.settingsName = Me.FindForm().Name & " Passwords"
        With lstPasswords
            .ClearList()
            .m_objdb = m_objDB
            .SearchVisibleColumnsToolStripMenuItem.Checked = True
            .WildCardSearchToolStripMenuItem.Checked = True
            .Properties = props
        End With
        props = Nothing
        ' Users without the manage-location permission on this client get the list without any of
        ' the password menu items.
        If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Client_ManageLocation, clientID) Then
            Call addPasswordMenus()
        End If
        lstPasswords.RefreshList()
    End Sub

    ''' <summary>
    ''' Adds the password context menu items, disabling rather than omitting each one the user lacks
    ''' permission for. The client checks read m_ClientID, so this must run after LoadPasswords has
    ''' stored it.
    ''' </summary>
    Private Sub addPasswordMenus()
        Dim mnu As MenuItem = Nothing

        lstPasswords.AddMenus(New MenuItem("-"))

        mnu = New MenuItem("Show/Hide Passwords", AddressOf Menu_Handler, Shortcut.None)
        mnu.Name = "mnuTogglePassword"
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ModuleAccess_ShowPasswords) Then
            mnu.Enabled = False
        End If
        lstPasswords.AddMenus(mnu)

        mnu = New MenuItem("Import Passwords", AddressOf Menu_Handler, Shortcut.None)
        mnu.Name = "mnuImportPasswords"
        lstPasswords.AddMenus(mnu)
        If Not g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Client_EditPasswords, m_ClientID) Then
            mnu.Enabled = False
        End If


        lstPasswords.AddMenus(New MenuItem("-"))

        mnu = New MenuItem("Copy Password", AddressOf Menu_Handler, Shortcut.None)
        mnu.Name = "mnuCopyPassword"
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ModuleAccess_ShowPasswords) Then
            mnu.Enabled = False
        End If
        lstPasswords.AddMenus(mnu)

        mnu = New MenuItem("Copy UserName", AddressOf Menu_Handler, Shortcut.None)
        mnu.Name = "mnuCopyUserName"
        lstPasswords.AddMenus(mnu)

        mnu = New MenuItem("Copy URL", AddressOf Menu_Handler, Shortcut.None)
        mnu.Name = "mnuCopyURL"
        lstPasswords.AddMenus(mnu)

        mnu = New MenuItem("Open URL", AddressOf Menu_Handler, Shortcut.None)
        mnu.Name = "mnuOpenURL"
        lstPasswords.AddMenus(mnu)

        lstPasswords.AddMenus(New MenuItem("-"))

        mnu = New MenuItem("Delete Entry", AddressOf Menu_Handler, Shortcut.None)
        mnu.Name = "mnuDeletePassword"
        If Not g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Client_DeletePasswords, m_ClientID) Then
            mnu.Enabled = False
        End If
        lstPasswords.AddMenus(mnu)

        mnu = New MenuItem("Edit Entry", AddressOf Menu_Handler, Shortcut.None)
        mnu.Name = "mnuEditPassword"
        If Not g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Client_EditPasswords, m_ClientID) Then
            mnu.Enabled = False
        End If
        lstPasswords.AddMenus(mnu)

        mnu = New MenuItem("Add Entry", AddressOf Menu_Handler, Shortcut.None)
        mnu.Name = "mnuAddPassword"
        If Not g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Client_EditPasswords, m_ClientID) Then
            mnu.Enabled = False
        End If
        lstPasswords.AddMenus(mnu)
        mnu = Nothing
    End Sub

    ''' <summary>
    ''' Dispatches on the menu caption, not on the Name set in addPasswordMenus, so changing a
    ''' caption there without changing it here silently disables that action. Any exception, such as
    ''' acting with no row selected, is shown in a message box.
    ''' </summary>
    Private Sub Menu_Handler(ByVal sender As Object, ByVal e As EventArgs)
        If m_objDB Is Nothing Then Exit Sub
        Dim item As MenuItem
        Dim listItem As ListViewItem
        Try
            item = sender
            Select Case item.Text

                Case "Add Entry"
                    AddPasswordEntry(m_ClientID, Me.FindForm, m_objDB, m_LocationID)
                    Call LoadPasswords(m_ClientID, m_LocationID, m_SQLWhere)


                Case "Edit Entry"
                    EditPasswordEntry(m_ClientID, CInt(lstPasswords.SelectedItems(0).Tag), Me.FindForm, m_objDB)
                    Call LoadPasswords(m_ClientID, m_LocationID, m_SQLWhere)

                Case "Delete Entry"
                    ' Each selected row is checked on its own. Only rows that no location refers
                    ' to are deleted and audited with code 50. Others raise a message and stay,
                    ' and the list reloads once after the loop.
                    If MsgBox("Delete Password(s)", vbYesNo, "Delete") = vbYes Then
                        For Each listItem In lstPasswords.SelectedItems
                            ' The -9999 fallback is non-zero, so a row whose count comes back as
                            ' that fallback is treated as associated and kept.
                            If CInt(m_objDB.GetValue("Select Count(*) from Locations where PasswordID=" & CStr(CInt(listItem.Tag)), "-9999")) = 0 Then
                                m_objDB.Execute("Delete from Passwords where PasswordID=" & CStr(CInt(listItem.Tag)))
                                g_Audit.AuditAction(listItem.Text, 50, CInt(listItem.Tag), m_objDB, "")
                            Else
                                MsgBox("The Password is associated with a location.", MsgBoxStyle.Critical)
                            End If
                        Next
                        Call LoadPasswords(m_ClientID, m_LocationID, m_SQLWhere)
                    End If
                Case "Copy Password"
                    ' Reads the decrypted value kept in the hidden column, so this works even
                    ' while the visible column is masked.
                    SetClipboardText(lstPasswords.SelectedItems(0).SubItems("Hidden_Password").Tag.ToString)

                Case "Copy UserName"
                    SetClipboardText(lstPasswords.SelectedItems(0).SubItems("User Name").Text)

                Case "Copy URL"
                    SetClipboardText(MakeURL())

                Case "Open URL"
                    Dim url As String
                    url = MakeURL()
                    ' Opens the link only when a colon appears after the first character, as in
                    ' "http:"; an empty result from MakeURL or a string starting with ":" is
                    ' ignored.
                    If url.IndexOf(":") > 0 Then
                        objFrmMain.OpenWindow_Link(url, Nothing, False)
                    End If

                Case "Show/Hide Passwords"
                    ' Only flips the stored setting; LoadPasswords still applies the permission
                    ' check before any password is shown.
                    objConfig.Windows("ShowPasswords") = Not CBool(objConfig.Windows("ShowPasswords"))
                    Call LoadPasswords(m_ClientID, m_LocationID, m_SQLWhere)

                Case "Import Passwords"
                    Dim filename As String = MireVia.modUtil.getFile("Comma Seperated(*.csv)|*.csv")
                    If File.Exists(filename) Then
                        ' Each CSV row is inserted after the client and location prefix, and
                        ' INSERT IGNORE skips rows that would break a key.
                        m_objDB.Import("Insert IGNORE INTO Passwords (ClientID, LocationID, Title,UserName,Password,URL,Notes) ", filename, CStr(m_ClientID) & "," & CStr(m_LocationID) & ",", Nothing)
                        ' Encrypts only this client's rows whose Password does not already decrypt
                        ' with the client key. Freshly imported plain text gives NULL from
                        ' AES_DECRYPT and is encrypted, while rows already encrypted are left
                        ' alone.
                        m_objDB.Execute("Update Passwords Set Password=AES_ENCRYPT(Password,SHA(' " & CStr(m_ClientID + 1) & "')) Where ClientID=" & CStr(m_ClientID) & " And ISNULL(AES_DECRYPT(Password,SHA(' " & CStr(m_ClientID + 1) & "')))")
                        g_Audit.AuditAction("Loaded File " & filename, 49, m_ClientID, m_objDB, "")
                        ' Reloads with location 0 and a client-only filter, so the view switches
                        ' to all of the client's entries rather than the previous location.
                        Call LoadPasswords(m_ClientID, , "passwords.ClientID=" & CStr(m_ClientID))
                    End If
            End Select

            RaiseEvent MenuItem_Click(sender, e)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Function MakeURL() As String
        If m_objDB Is Nothing Then Return ""
        Try
            Dim url As String
            url = lstPasswords.SelectedItems(0).SubItems("URL").Text
            url = ReplaceText(url, "%title%", System.Web.HttpUtility.UrlEncode(lstPasswords.SelectedItems(0).Text))
            url = ReplaceText(url, "%username%", System.Web.HttpUtility.UrlEncode(lstPasswords.SelectedItems(0).SubItems("User Name").Text))
            url = ReplaceText(url, "%password%", System.Web.HttpUtility.UrlEncode(lstPasswords.SelectedItems(0).SubItems("Hidden_Password").Tag.ToString))
            url = ReplaceText(url, "%notes%", System.Web.HttpUtility.UrlEncode(lstPasswords.SelectedItems(0).SubItems("Notes").Text))
            Try
                ' %router% takes the router address of a computer at the row's location that made
                ' contact within the last seven minutes. If this lookup fails it is ignored and
                ' the placeholder stays in the URL.
                url = ReplaceText(url, "%router%", System.Web.HttpUtility.UrlEncode(m_objDB.GetValue("Select RouterAddress from computers where locationid=" & CStr(CInt(lstPasswords.SelectedItems(0).SubItems("Hidden_LocationID").Text)) & " and date_sub(now(),interval 7 minute) <= LastContact", "-9999")))
            Catch
            End Try
            Return url
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Empty or Nothing text comes back unchanged. Otherwise every occurrence is replaced, starting
    ''' at the first character, and the text comparison ignores case, so "%Title%" also matches.
    ''' </summary>
    Private Function ReplaceText(ByVal text As String, ByVal find As String, ByVal value As String) As String
        If String.IsNullOrEmpty(text) Then Return text
        Return Replace(text, find, value, 1, -1, CompareMethod.Text)
    End Function


End Class
