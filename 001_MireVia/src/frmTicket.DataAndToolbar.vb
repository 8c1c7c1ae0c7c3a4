' Loads and displays one ticket item, fills the client-dependent lists on the ticket form, and
' routes toolbar and menu commands. LoadData reads a single TicketData row by ID, splits its text
' into body and message headers, and picks out an attachment file name. LoadComputers fills the
' asset and project boxes and the contact submenu for a client, and it runs whenever the client
' box selection changes. List entries carry their database ID after a Chr(0) separator, which the
' client handler strips off to recover the ID. Toolbar buttons other than InfoBase, and several
' menu items, pass their caption to DoTicketItem, and most errors are caught and ignored.
Partial Public Class frmTicket
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Waits a quarter second, clears highlighted text in the inputs, then brings the form forward
    ''' and gives it focus; any failure is ignored.
    ''' </summary>
    Private Sub DeselectText()
        Try
            Threading.Thread.Sleep(250)
            Me.DeselectComboBoxes()
            Me.BringToFront()
            Me.Focus()
            Me.Activate()
        Catch
        End Try
    End Sub

    Private Sub DeselectComboBoxes()
        Try
            ' Select(0, 0) puts the caret at the start with nothing selected, so any text
            ' highlighted when the form loads is cleared.
            Me.cbxClients.Select(0, 0)
            Me.cbxPriority.Select(0, 0)
            Me.cbxAsset.Select(0, 0)
            Me.cbxProjects.Select(0, 0)
            Me.cbxClients.Select(0, 0)
            Me.txtSubject.Select(0, 0)
        Catch
        End Try
    End Sub

    Private Sub LoadData(ByVal DataID As Integer)
        Dim ds As DataSet
        Dim dr As DataRow
        ' The time-entry controls and the attach button start hidden for every item, and the ID is
        ' stored even when it is zero or negative, in which case nothing is queried.
        Me.m_FileName = ""
        Me.txtMins.Visible = False
        Me.lblmins.Visible = False
        Me.txtHours.Visible = False
        Me.lblminsep.Visible = False
        Me.lblTimeCategory.Visible = False
        Me.cbxTimeCategory.Visible = False
        Me.pnlAptTime.Visible = False
        Dim attach As String
        mTicketDataID = DataID
        Me.btnAttach.Visible = False
        If DataID > 0 Then
            Me.gbxTicketITem.Text = "Ticket Item"
            Try
                ' The loop depends on these column positions: 0 item ID, 2 type number, 3 type
                ' name, 4 data text, 5 attachment length, 6 address, 7 user ID, 8 user name.
                objdb.SQLString = "select TicketData.TicketDataID,TicketID,DataType,TicketDataTypes.TicketDataType,Data,LENGTH(Attachment),Address,TicketData.userid,users.name as username,TicketData.TicketDataDate from (Ticketdata LEFT JOIN users ON users.UserID=Ticketdata.Userid) LEFT JOIN TicketDataTypes ON TicketData.DataType=TicketDataTypes.TicketDataID Where TicketData.TicketDataID=" & DataID
                ds = objdb.ExecuteDataTable(objdb.SQLString)
                If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                    For Each dr In ds.Tables(0).Rows

                        If Not dr.IsNull(4) Then
                            Me.txtData.Text = dr(4).ToString
                        Else
                            Me.txtData.Text = ""
                        End If
                        ' Everything from the header marker onward moves to Tag and is cut from
                        ' the shown text; for example, 'Hi' followed by the marker and headers
                        ' leaves Text as 'Hi'.
                        If Me.txtData.Text.IndexOf("<-Message Headers->") > -1 Then
                            Me.txtData.Tag = Me.txtData.Text.Substring(Me.txtData.Text.IndexOf("<-Message Headers->"))
                            Me.txtData.Text = Me.txtData.Text.Substring(0, Me.txtData.Text.Length - CStr(Me.txtData.Tag).Length)
                        End If
                        If Not dr.IsNull(3) Then
                            Me.lblType.Text = dr(3).ToString
                        Else
                            Me.lblType.Text = ""
                        End If
                        Me.m_Type = CInt(dr(2))
                        ' Items entered by a user (ID above zero) show that user's name with case
                        ' formatting, and all other items show the stored address.
                        If CInt(dr(7)) > 0 Then
                            If Not dr.IsNull(8) Then
                                Me.lblFrom.Text = modUtil.FormatString(dr(8).ToString, modEnums.FormatStringType.ToLowerUpperFirst)
                            Else
                                Me.lblFrom.Text = ""
                            End If
                        Else
                            If Not dr.IsNull(6) Then
                                Me.lblFrom.Text = dr(6).ToString
                            Else
                                Me.lblFrom.Text = ""
                            End If
                        End If
                        Me.btnAttach.Enabled = False
                        ' A NULL attachment length or NULL Data is treated as no attachment.
                        If Not dr.IsNull(5) AndAlso CInt(dr(5)) > 0 AndAlso Not dr.IsNull(4) Then
                            ' The file name starts 16 characters past the start of the
                            ' 14-character attachment marker, so two characters after the marker
                            ' are also skipped, and it runs up to the next line break.
                            attach = dr(4).ToString.Substring(dr(4).ToString.IndexOf("<-Attachment->") + 16)
                            attach = attach.Substring(0, attach.IndexOf(vbNewLine))
                            m_FileName = attach
                            Me.lblAttach.Text = attach
                            ' The tag holds the item's TicketDataID when there is an attachment
                            ' and an empty string when there is none.
                            Me.lblAttach.Tag = CInt(dr(0))
                            Me.lblAttach.ContextMenu = Me.AttachMenu
                        Else
                            Me.lblAttach.Text = ""
                            Me.lblAttach.Tag = ""
                            Me.lblAttach.ContextMenu = Nothing
                        End If
                    Next
                End If
                ' Disposal is guarded because ds is Nothing when the query returns nothing.
                Try
                    ds.Dispose()

                Catch
                End Try
                ds = Nothing

                ' Save starts disabled after a load.
                Me.tbbSave.Enabled = False
            Catch
            End Try
        End If

    End Sub

    Private Sub LoadComputers(ByVal ClientID As Integer)
        Try
            Me.cbxAsset.Items.Clear()
            ' Each entry is a display name, then Chr(0), then the record ID; the placeholder
            ' carries ID 0 and is selected by default.
            Me.cbxAsset.Items.Add("Not Selected " & Chr(0) & "0")
            Me.cbxAsset.Items.AddRange(objdb.GetValues("select convert(concat(Name,CHAR(0),ComputerID) using utf8) from computers Where Clientid=" & ClientID & " Order by Name").ToArray)
            Me.cbxAsset.SelectedIndex = 0
            Me.cbxProjects.Items.Clear()
            Me.cbxProjects.Items.Add("Not Selected " & Chr(0) & "0")
            Me.cbxProjects.Items.AddRange(objdb.GetValues("select convert(concat(Name,CHAR(0),ProjectID) using latin1) from Projects Where ClientID=" & ClientID & " Order by Name").ToArray)
            Me.cbxProjects.SelectedIndex = 0
            Dim lst As Object()
            Dim strList As String
            Me.cmUsers.MenuItems(1).MenuItems.Clear()
            ' Contacts with ClientID 0 are offered for every client alongside the chosen client's
            ' own contacts, sorted by client ID and then by name.
            lst = objdb.GetValues("select convert(concat(LastName,', ',FirstName,CHAR(0),ContactID) using utf8) from Contacts Where ClientID=0 or ClientID=" & ClientID & " Order by ClientID,LastName,FirstName").ToArray
            For Each strList In lst
                Me.cmUsers.MenuItems(1).MenuItems.Add(strList, AddressOf MenuItemContact_Click)
            Next
        Catch
        End Try

    End Sub

    Private Sub cbxClient_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxClients.SelectedIndexChanged
        Try
            ' The ID is whatever follows the box's Text plus one separator character; for example,
            ' item 'Acme'+Chr(0)+'42' with Text 'Acme' gives Substring(5), which is 42.
            LoadComputers(CInt(CStr(Me.cbxClients.Items(Me.cbxClients.SelectedIndex)).Substring(Me.cbxClients.Text.Length + 1)))

        Catch
        End Try

    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Try
            ' InfoBase works as a toggle for the panel, and every other button's caption is handed
            ' to DoTicketItem as the command name.
            If e.Button.Text = "InfoBase" Then
                If e.Button.Pushed Then
                    Me.pnlInfoBase.Visible = True
                Else
                    Me.pnlInfoBase.Visible = False
                End If
            Else
                Me.DoTicketItem(e.Button.Text)
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Six menu items share this handler and, like the toolbar, pass their caption to DoTicketItem.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem8.Click, MenuItem9.Click, MenuItem10.Click, MenuItem11.Click, MenuItem12.Click, MenuItem7.Click
        Try
            Dim mnuitem As MenuItem = DirectCast(sender, MenuItem)
            Me.DoTicketItem(mnuitem.Text)
        Catch
        End Try
    End Sub

End Class
