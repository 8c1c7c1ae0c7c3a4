' Provides the client form's button, menu, tab and keyboard handlers, along with the write-back of
' temporary document copies. Tab changes go through tab_Click, which picks a loader by the
' lower-cased caption of the selected tab. The Refresh button and the F5, F9 and F10 keys run that
' same routine again. Add and edit actions open a modal dialog, close it, then reload the affected
' list from the database. Temporary document copies tracked in mTempFiles are saved back and
' deleted by SaveDocs and again when the form closes. Many handlers catch every exception with an
' empty block, so an error simply ends the handler without a message.
#Region "Imports"

Imports System.IO
Imports EvvaLin.Data
Imports IxbeDor
Imports MireVia.frmMain
Imports EvvaLinCommon

#End Region

Partial Public Class frmClients
    Inherits System.Windows.Forms.Form

#Region "Buttons.."
    ''' <summary>
    ''' Calling tab_Click with the current selection reloads whichever tab is showing, so Refresh
    ''' acts like selecting that tab again.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Try
            tab_Click(sender, e)
            btnCancel.Text = "Cancel"
        Catch
        End Try
    End Sub

    Private Sub btnCRM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCRM.Click
        Try
            ' The base address is read from the configuration list at index 10. A trailing slash
            ' is added only when it is missing, so the fixed relative path that follows joins with
            ' exactly one separator.
            Dim url As String = objConfig.Outlook(10)
            If Not url.EndsWith("/") Then
                url &= "/"
            End If
            url &= "sfa/accts/edit.aspx?id="
            ' The client's m_GUID is URL-encoded before it is placed in the query string, so any
            ' reserved characters in it are escaped. The main form then opens the link.
            objFrmMain.OpenWindow_Link(url & System.Web.HttpUtility.UrlEncode(m_GUID), Nothing, False)
            url = Nothing
        Catch
        End Try
    End Sub

    Private Sub btnPhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPhone.Click
        Try
            ' The text of the phone box is passed as the number to dial, and the remaining
            ' arguments are left as Nothing.
            LibWrap.tapiRequestMakeCall(txtPhone.Text, Nothing, Nothing, Nothing)
        Catch ex As Exception

        End Try
    End Sub


#End Region

#Region "Client property code.."
    ''' <summary>
    ''' One shared handler serves every editable field. Any edit marks the record as dirty by
    ''' enabling btnAddNew, but only for users allowed to save clients. tab_Click and
    ''' chkSupport_CheckedChanged both read btnAddNew.Enabled as meaning there are unsaved changes.
    ''' </summary>
    Private Sub txtCompany_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        txtCompany.TextChanged, txtLastName.TextChanged, txtFirstName.TextChanged, txtAddress1.TextChanged,
        txtAddress2.TextChanged, txtCity.TextChanged, txtState.TextChanged, txtZip.TextChanged, txtPhone.TextChanged,
        txtFax.TextChanged, txtComment.TextChanged, txtCountry.TextChanged, txtSupportHours.TextChanged,
        cbxSupportContract.SelectedIndexChanged, txtExternalID.TextChanged, chkSupport.CheckedChanged, chkDisabled.CheckedChanged, _
        txtNewTicketNotification.TextChanged, chkHideClient.CheckedChanged, TicketCategoryComboBox.SelectedIndexChanged

        btnCancel.Text = "Cancel"

        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AllowSaveClient) Then
            btnAddNew.Enabled = True
        End If
    End Sub
#End Region

#Region "Product key code.."

    ''' <summary>
    ''' The action is chosen by the caption text of the clicked menu item, so a caption that matches
    ''' none of the cases does nothing at all.
    ''' </summary>
    Private Sub KeyMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem27.Click, MenuItemProdkey.Click, MenuItemProdDel.Click
        Try
            Dim imi As MenuItem = sender
            Select Case imi.Text
                Case "Add Product Key"
                    ' The dialog receives 0 as its key ID here, whereas the edit branch passes the
                    ' Tag of the selected row. After the modal dialog returns, the list is
                    ' reloaded so it shows whatever the dialog saved.
                    Dim f As New frmProductKey(m_ClientID, 0, Me)
                    f.ShowDialog(Me)
                    f.Close()
                    f = Nothing

                    LoadProducts(m_ClientID)
                Case "Edit Product Key"
                    ' Only the first selected row is edited, even when several rows are selected.
                    If objProductKeys.lstMain.SelectedItems.Count > 0 Then
                        Dim f As New frmProductKey(m_ClientID, objProductKeys.lstMain.SelectedItems(0).Tag, Me)
                        f.ShowDialog(Me)
                        f.Close()
                        f = Nothing

                        LoadProducts(m_ClientID)
                    End If
                Case "Delete Product Key"
                    If objProductKeys.lstMain.SelectedItems.Count > 0 Then
                        If MsgBox("Delete ProductKey?", MsgBoxStyle.YesNo, "Delete") = MsgBoxResult.Yes Then

                            ' Every selected row is deleted, not just the first one. Each row's
                            ' Tag holds its record ID, which is converted with CInt before it goes
                            ' into the SQL. Each deletion is audited using the row's text and ID.
                            For Each l As ListViewItem In objProductKeys.lstMain.SelectedItems
                                objDB.Execute("Delete from ProductKeys where ID=" & CInt(l.Tag))
                                g_Audit.AuditAction(l.Text, EvvaLinCommon.AuditAction.ProductKeyDeleted, l.Tag, objDB, "")
                            Next

                            ' The list is reloaded once, after all deletions have finished.
                            LoadProducts(m_ClientID)
                        End If
                    End If
            End Select
            imi = Nothing
        Catch
        End Try
    End Sub


#End Region

#Region "License code.."

    ''' <summary>
    ''' Follows the same caption-driven pattern as the product key menu, applied to the license list
    ''' and the frmLicense dialog. Add passes 0 as the ID, while edit and delete use the Tag values
    ''' of the selected rows.
    ''' </summary>
    Private Sub LicenseMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        MenuItemLicencedApp.Click, MenuItemLicDel.Click, MenuItem30.Click
        Try
            Dim imi As MenuItem = sender
            Select Case imi.Text
                Case "Add Licensed App"
                    Dim f As New frmLicense(m_ClientID, 0, Me)
                    f.ShowDialog(Me)
                    f.Close()
                    f = Nothing

                    LoadLicense(m_ClientID)
                Case "Edit Licensed App"
                    If lstLicense.SelectedItems.Count > 0 Then
                        Dim f As New frmLicense(m_ClientID, lstLicense.SelectedItems(0).Tag, Me)
                        f.ShowDialog(Me)
                        f.Close()
                        f = Nothing

                        LoadLicense(m_ClientID)
                    End If
                Case "Delete Licensed App"
                    If lstLicense.SelectedItems.Count > 0 Then
                        If MsgBox("Delete Licensed Application?", MsgBoxStyle.YesNo, "Delete") = MsgBoxResult.Yes Then
                            ' Each selected license row is deleted and audited in turn, and the
                            ' list is reloaded only once the loop has finished.
                            For Each l As ListViewItem In lstLicense.SelectedItems
                                objDB.Execute("Delete from licensemanagement where ID=" & CInt(l.Tag))
                                g_Audit.AuditAction(l.Text, EvvaLinCommon.AuditAction.LicenseMgmtDeleted, l.Tag, objDB, "")
                            Next
                            LoadLicense(m_ClientID)
                        End If
                    End If
            End Select
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' No Handles clause is attached here. When called, it only reloads the product list, and only
    ''' if something is selected.
    ''' </summary>
    Private Sub objProductKeys_DoubleClick(ByVal item As System.Windows.Forms.ListViewItem)
        If objProductKeys.SelectedItems.Count > 0 Then
            LoadProducts(m_ClientID)
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a license opens the same edit dialog as the Edit menu item, using the first
    ''' selected row, and reloads the list afterwards.
    ''' </summary>
    Private Sub lstLicense_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLicense.DoubleClick
        If lstLicense.SelectedItems.Count > 0 Then
            Try
                Dim f As New frmLicense(m_ClientID, lstLicense.SelectedItems(0).Tag, Me)
                f.ShowDialog(Me)
                f.Close()
                f = Nothing

                LoadLicense(m_ClientID)
            Catch
            End Try
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Clicking any of these labels toggles every checkbox in the label's parent container. Each
    ''' box is flipped on its own, so with two boxes where one is checked, both end up reversed
    ''' rather than set to the same value.
    ''' </summary>
    Private Sub PermLabelClick(sender As Object, e As System.EventArgs) _
        Handles Label11.Click, Label10.Click, Label9.Click, Label15.Click, Label16.Click
        Try
            ' If sender has no parent container, the loop throws and the empty Catch swallows the
            ' error.
            Dim cntrParent As Control = DirectCast(sender, Control).Parent
            Dim tmpChk As CheckBox
            For Each cntr As Control In cntrParent.Controls
                If TypeOf (cntr) Is CheckBox Then
                    tmpChk = DirectCast(cntr, CheckBox)
                    If tmpChk.Checked Then
                        tmpChk.Checked = False
                    Else
                        tmpChk.Checked = True
                    End If
                End If
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' No Handles clause is attached here. The warning appears only when btnAddNew is enabled,
    ''' which means the user has edited something, and only when the box is being checked, not
    ''' unchecked.
    ''' </summary>
    Private Sub chkSupport_CheckedChanged(sender As Object, e As System.EventArgs)
        If btnAddNew.Enabled Then
            If chkSupport.Checked Then
                MsgBox("Warning, turning on 'IN-House Support' will make all new tickets from this client remain hidden until they are elevated by a technician.", MsgBoxStyle.Information)
            End If
        End If
    End Sub

#Region " Tab Opener.. "
    Private Sub MenuItem39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem39.Click
        Try
            ' Opens a ticket window tied to this client, passing -2 as the ticket argument.
            objFrmMain.OpenWindow_Ticket(-2, Nothing, m_ClientID)
        Catch
        End Try
    End Sub

    Private Sub MenuItem37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem37.Click
        Try
            loadPasswords(m_ClientID)
        Catch
        End Try
    End Sub

    Private Sub MenuItem34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem34.Click
        Try
            LoadProducts(m_ClientID)
        Catch
        End Try
    End Sub

    Private Sub MenuItem35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem35.Click
        Try
            LoadLicense(m_ClientID)
        Catch
        End Try
    End Sub

    Private Sub MenuItem38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem38.Click
        Try
            LoadDocs(m_ClientID)
        Catch
        End Try
    End Sub

    Private Sub MenuItem36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem36.Click
        Try
            LoadProjects(m_ClientID)
        Catch
        End Try
    End Sub

#End Region

#Region " Load Tab information.. "
    ''' <summary>
    ''' Runs on every tab change and also from Refresh and the F5, F9 and F10 keys. The wait cursor
    ''' is restored on each path, including the early return.
    ''' </summary>
    Private Sub tab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbMain.SelectedIndexChanged
        Me.Cursor = Cursors.WaitCursor
        Try
            Select Case tbMain.SelectedTab.Text.ToLower
                Case "general"
                    ' For an existing client (ID above 0) with unsaved edits who has not yet been
                    ' warned, SaveMessage is asked first. A True result stops the reload so the
                    ' edits stay on screen. A False result sets m_beenWarned, so later visits
                    ' reload without asking again.
                    If m_ClientID > 0 Then
                        If Not m_beenWarned Then
                            If btnAddNew.Enabled Then
                                If SaveMessage() Then
                                    Me.Cursor = Cursors.Default
                                    Return
                                Else
                                    m_beenWarned = True
                                End If
                            End If
                        End If
                    End If
                    LoadData(m_ClientID)
                Case "info"
                    ' The extra-data control is built only on the first visit, while the panel is
                    ' still empty. Later visits keep the existing control and whatever it shows.
                    If pnlExtraData.Controls.Count = 0 Then
                        pnlExtraData.Controls.Clear()
                        Dim ucExtraDataFields1 As New ucExtraDataFields(m_ClientID, 3)
                        ucExtraDataFields1.Dock = DockStyle.Fill
                        pnlExtraData.Controls.Add(ucExtraDataFields1)
                        ucExtraDataFields1 = Nothing
                    End If

                Case "timeslips"
                    LoadTime(m_ClientID)

                Case "tickets"
                    ' The first visit builds the query through the loader, because SQLBody is
                    ' still empty. Later visits only rerun the query the list already holds.
                    If objTickets.lstTickets.SQLBody.Length = 0 Then
                        LoadTickets(m_ClientID)
                    Else
                        objTickets.lstTickets.RefreshList()
                    End If

                Case "passwords"
                    If objPasswords.lstPasswords.SQLBody.Length = 0 Then
                        loadPasswords(m_ClientID)
                    Else
                        objPasswords.lstPasswords.RefreshList()
                    End If

                Case "product keys"
                    LoadProducts(m_ClientID)

                Case "documents"
                    LoadDocs(m_ClientID)

                Case "license management"
                    LoadLicense(m_ClientID)

                Case "projects"
                    LoadProjects(m_ClientID)

                Case "permissions"
                    LoadPermissions()
                Case "status"
                    ' The status control is started once and stays active after that. It becomes
                    ' editable only for users with status-save permission.
                    If Not UcStatus1.IsActive Then
                        UcStatus1.SetID(m_ClientID, 1)
                        UcStatus1.StartDisplay(objdbtmr)
                        If g_Permissions.AllowSaveStatus Then
                            UcStatus1.MakeEditable()
                        End If
                    End If
                Case "managed services"
                    LoadManagedServices(m_ClientID)

            End Select
            ' These three pages are matched by page object rather than by caption, after the
            ' caption Select, so they load whether or not any caption case matched.
            If tbMain.SelectedTab Is tpgComputers Then
                LoadComputersMemberList()
            ElseIf tbMain.SelectedTab Is tpgNetworkDevices Then
                LoadNetworkDevicesMemberList()
            ElseIf tbMain.SelectedTab Is tpgContacts Then
                LoadContactsMemberList()
            End If
        Catch

        End Try
        ' The index is recorded even when a loader threw, because this runs after the Catch. It is
        ' not recorded when the general tab returns early after SaveMessage.
        m_lastTabIndex = tbMain.SelectedIndex
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub ExtraDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        btnAddNew.Enabled = True
    End Sub
#End Region

#Region "KeyCode functions"

    Private Sub frmClients_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ' F9 and F10 step backward and forward through the tabs and wrap around at the ends.
            ' With 8 tabs, F9 at index 0 moves to index 7, and F10 at index 7 moves to index 0.
            Select Case e.KeyCode
                Case Keys.F5
                    Call tab_Click(tbMain, Nothing)
                Case Keys.F7
                    If Not g_SpellCheck Is Nothing Then
                        g_SpellCheck.SpellCheck(Me)
                    End If
                Case Keys.F8
                    btnCancel.PerformClick()
                Case Keys.F6
                    btnAddNew.PerformClick()
                Case Keys.Delete
                    ' The Delete key is ignored only when Ctrl and Alt are both held down.
                    ' Otherwise it triggers the delete menu item of the current tab, provided the
                    ' user holds the matching view permission.
                    If Not (e.Control And e.Alt) Then
                        Select Case tbMain.SelectedTab.Text.ToLower
                            Case "passwords"
                                If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.AllowViewPasswords, m_ClientID) Then
                                    ' Password and product key deletions also require the list to
                                    ' have focus, so pressing Delete while typing in another
                                    ' control removes nothing.
                                    If objPasswords.lstPasswords.lstMain.Focused Then
                                        objPasswords.lstPasswords.cmsListMenu.MenuItems("mnuDeletePassword").PerformClick()
                                    End If
                                End If
                            Case "product keys"
                                If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.AllowViewProductKeys, m_ClientID) Then
                                    If objProductKeys.lstMain.Focused Then
                                        MenuItemProdDel.PerformClick()
                                    End If
                                End If
                            Case "documents"
                                If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.AllowViewDocuments, m_ClientID) Then
                                    MenuItemDocDel.PerformClick()
                                End If
                            Case "license management"
                                ' The license tab is gated by the product-key view permission
                                ' rather than a separate license permission.
                                If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.AllowViewProductKeys, m_ClientID) Then
                                    MenuItemLicDel.PerformClick()
                                End If
                            Case "projects"
                                If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.AllowViewProjects, m_ClientID) Then
                                    MenuItemProjDel.PerformClick()
                                End If
                        End Select
                    End If
                Case Keys.F9
                    If tbMain.SelectedIndex = 0 Then
                        tbMain.SelectedIndex = tbMain.TabCount - 1
                    Else
                        tbMain.SelectedIndex -= 1
                    End If
                    Call tab_Click(tbMain, Nothing)
                Case Keys.F10
                    If tbMain.SelectedIndex = tbMain.TabCount - 1 Then
                        tbMain.SelectedIndex = 0
                    Else
                        tbMain.SelectedIndex += 1
                    End If
                    Call tab_Click(tbMain, Nothing)
                Case Keys.F11
                    FindInTree(m_ClientID, Me.Name)
                Case Keys.F12
                    Search(Me)
                Case Keys.F1
                    OpenHelp(Me.Name)
            End Select
        Catch
        End Try
    End Sub

    Private Sub frmClients_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter arrives as character code 13, which equals Keys.Return. It triggers the open
            ' or edit item of the current tab.
            If Asc(e.KeyChar) = Keys.Return Then
                Select Case tbMain.SelectedTab.Text.ToLower
                    Case "passwords"
                        MenuItemPassword.PerformClick()
                    Case "product keys"
                        MenuItemProdkey.PerformClick()
                    Case "documents"
                        MenuItemDocOpen.PerformClick()
                    Case "license management"
                        MenuItemLicencedApp.PerformClick()
                    Case "projects"
                        MenuItemProject.PerformClick()
                    Case "tickets"
                        MenuItem42.PerformClick()
                End Select
            End If
        Catch
        End Try
    End Sub

    Private Sub Button1_Click_1(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Try
            ' The report's selection formula restricts its output to this client's ID.
            RunReport("\Reports\Client_Services.rpt", "{Clients.Clientid}=" & m_ClientID, "", Me, "", False, False)
        Catch
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Writes tracked temporary document copies back to storage. Force saves every copy, and
    ''' otherwise only copies marked as changed are saved.
    ''' </summary>
    Public Sub SaveDocs(ByVal Force As Boolean)
        If mTempFiles.Count > 0 Then

            For Each f As String In mTempFiles.Keys
                With DirectCast(mTempFiles.Item(f), Documents)
                    ' Each file watcher is stopped and disposed first, so the write-back and
                    ' delete steps raise no further change events.
                    .FW.EnableRaisingEvents = False
                    .FW.Dispose()
                    If Force OrElse .Changed Then
                        ' A result of 0 from UpdateDocument means the save failed. The user is
                        ' told and the local file is kept, while a successful save deletes it.
                        If UpdateDocument(.ID, f, .FileDate, m_ClientID) = 0 Then
                            MsgBox("Unable to save " & f & ", The file is still in use.", MsgBoxStyle.Critical)
                        ElseIf File.Exists(f) Then
                            File.Delete(f)
                        End If
                    ElseIf File.Exists(f) Then
                        File.Delete(f)
                    End If
                End With
            Next

            ' The dictionary is cleared even after a failed save, so a file that could not be
            ' saved is no longer tracked.
            mTempFiles.Clear()

        End If

    End Sub

#Region "Form Closing"
    ''' <summary>
    ''' On closing, tab plugins are notified first, inside their own Try, so a plugin error does not
    ''' skip the document cleanup. Changed temporary documents are then saved or discarded as in
    ''' SaveDocs without Force. Finally the window bounds are stored, the tooltip is disposed and
    ''' the form is removed from the open-window list.
    ''' </summary>
    Private Sub frmClients_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Try
                Dim item As EvvaLin.Interfaces.ITabs
                For Each item In objPlugin.TabPlugin
                    item.ClientClose(m_ClientID)
                Next
            Catch ex As Exception
            End Try

            For Each f As String In mTempFiles.Keys
                With DirectCast(mTempFiles.Item(f), Documents)
                    .FW.EnableRaisingEvents = False
                    .FW.Dispose()
                    ' Unlike SaveDocs, there is no Force flag here, so only copies marked as
                    ' changed are saved and the rest are deleted.
                    If .Changed Then
                        If UpdateDocument(.ID, f, .FileDate, m_ClientID) = 0 Then
                            MsgBox("Unable to save " & f & ", The file is still in use.", MsgBoxStyle.Critical)
                        ElseIf File.Exists(f) Then
                            File.Delete(f)
                        End If
                    ElseIf File.Exists(f) Then
                        File.Delete(f)
                    End If
                End With
            Next

            mTempFiles.Clear()
        Catch ex As Exception
        End Try

        Try
            ' This block runs in its own Try, so a failure during document cleanup still lets the
            ' bounds be saved and the window be unregistered.
            setObjectBounds(Me)

            tTip.Dispose()

            g_OpenWindows.Close(Me, Nothing)
        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class
