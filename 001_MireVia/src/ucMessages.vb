' A WinForms user control for keeping messages and sending them to a selected target, chosen as an
' LTItemType plus an ID in two combo boxes. The list of messages is rebuilt by loadMessagesList.
' Selecting a row swaps a child control into pnlMessage: responses for a message already in use, a
' read-only view otherwise, or an editor for new and edited messages. Saves, deletes and sends
' raise the Shared MessageChanged event, whose handler reloads the list. The m_ItemEdit flag is
' shared by the handlers and makes them ignore selection changes caused by code; during a reload
' it also means that the previously selected row should be selected again.
Option Strict Off
Public Class ucMessages

    ''' <summary>
    ''' Target ID; 0 means no target is chosen, and loadMessagesList then loads every message
    ''' instead of filtering.
    ''' </summary>
    Private m_ID As Integer
    Private m_ItemType As LTItemType
    Private m_ItemEdit As Boolean 'for when cbxItem changes values in code rather than user selecting a new Item

    Public Shared Event MessageChanged(ByVal sender As Object)
    Friend Event ProgressChanged(ByVal value As Integer, ByVal maxValue As Integer)
    Friend Event StatusChanged(ByVal status As String)

    ''' <summary>
    ''' With both defaults, m_ID becomes 0 and the integer windowType is stored as an LTItemType
    ''' without a range check, which Option Strict Off allows.
    ''' </summary>
    Public Sub New(Optional id As Integer = Nothing, Optional windowType As Integer = 3)
        InitializeComponent()
        m_ID = id
        m_ItemType = windowType
    End Sub

    ''' <summary>
    ''' Resets the state fields when the control is disposed.
    ''' </summary>
    Private Sub ucMessages_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        m_ID = Nothing
        m_ItemType = 0
        m_ItemEdit = Nothing
    End Sub

    Private Sub ucMessages_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.F1
                ' F1 opens help for the key "ucMessages".
                OpenHelp("ucMessages")
        End Select
    End Sub

    Private Sub ucMessages_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Initialize()
    End Sub

    Friend Sub Initialize()
        ' The flag guards against nested runs, and it also makes the combo and list handlers
        ' ignore the selection changes made below.
        If m_ItemEdit Then Exit Sub
        m_ItemEdit = True
        'Load Types
        cbxItemType.Items.Clear()
        cbxItemType.Items.AddRange([Enum].GetNames(GetType(LTItemType)))
        ' If m_ItemType has no enum name, GetName returns Nothing, IndexOf gives -1 and no type is
        ' selected.
        cbxItemType.SelectedIndex = cbxItemType.Items.IndexOf([Enum].GetName(GetType(LTItemType), m_ItemType))
        loadMessagesList()
        ' The flag is cleared before ToggleItems, so the cbxItemID handler does run when
        ' ToggleItems selects the current ID.
        m_ItemEdit = False
        ToggleControls()
        ToggleItems()
        ToggleMessagePanel()
    End Sub

    Private Sub Splitter1_MouseEnter(sender As Object, e As System.EventArgs) Handles Splitter1.MouseEnter
        DirectCast(sender, Splitter).BackColor = SystemColors.Highlight
    End Sub

    Private Sub Splitter1_MouseLeave(sender As Object, e As System.EventArgs) Handles Splitter1.MouseLeave
        DirectCast(sender, Splitter).BackColor = SystemColors.Control
    End Sub

    ''' <summary>
    ''' Sorting is left to the shared colSort routine.
    ''' </summary>
    Private Sub lstMessages_ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles lstMessages.ColumnClick
        colSort(sender, e)
    End Sub

    Private Sub lstMessages_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lstMessages.SelectedIndexChanged
        If m_ItemEdit Then Exit Sub
        ' When the user agrees to save an open editor, the selection change is not acted on and
        ' the editor stays in the panel.
        If CheckForSave() Then Exit Sub
        If lstMessages.SelectedItems.Count > 0 Then
            ' A message already in use shows its responses, and any other message shows a
            ' read-only view.
            If messageInUse(DirectCast(lstMessages.SelectedItems(0).Tag, _Message).MessageID) Then
                viewResponses(DirectCast(lstMessages.SelectedItems(0).Tag, _Message))
            Else
                viewMessage(DirectCast(lstMessages.SelectedItems(0).Tag, _Message))
            End If
        Else
            pnlMessage.Controls.Clear()
        End If

        ToggleMessagePanel(pnlMessage.Controls.Count > 0)
        ToggleControls()
    End Sub

    Private Sub cbxItemID_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cbxItemID.SelectedIndexChanged
        If m_ItemEdit Then Exit Sub
        ' The combo entries hold text and ID split by a null character; GetIDFromCombo reads the
        ' ID back out.
        m_ID = GetIDFromCombo(cbxItemID)
        setSendTip()
        ToggleControls()
    End Sub


    Private Sub cbxItemType_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cbxItemType.SelectedIndexChanged
        If m_ItemEdit Then Exit Sub
        ' The enum is parsed from the combo text, which holds the names loaded in Initialize.
        ' Clearing m_ID makes ToggleItems select the "Not Selected" entry.
        m_ItemType = [Enum].Parse(GetType(LTItemType), cbxItemType.Text)
        m_ID = Nothing
        ToggleItems()
        ToggleControls()
    End Sub

    Private Sub btnNewMessage_Click(sender As Object, e As System.EventArgs) Handles btnNewMessage.Click
        newMessage()
    End Sub

    Private Sub btnDelMessage_Click(sender As Object, e As System.EventArgs) Handles btnDelMessage.Click
        If lstMessages.SelectedItems.Count > 0 Then
            With DirectCast(lstMessages.SelectedItems(0).Tag, _Message)
                ' Rows whose MessageID is 0 or less are ignored.
                If .MessageID > 0 Then
                    If MsgBox("Are you sure you would like to delete this message?" & vbCrLf & "This is not reversable.", vbYesNo, "Delete this Message?") = MsgBoxResult.Yes Then
                        Dim msg As _Message = DirectCast(lstMessages.SelectedItems(0).Tag, _Message)
                        ' The panel and selection are cleared only when deleteMessage reports
                        ' success; MessageChanged then reloads the list.
                        If deleteMessage(msg.MessageID) Then
                            pnlMessage.Controls.Clear()
                            lstMessages.SelectedIndices.Clear()
                            RaiseEvent MessageChanged(msg)
                        End If
                        msg = Nothing
                    End If
                End If
            End With
        End If
    End Sub

    Private Sub btnEditMessage_Click(sender As Object, e As System.EventArgs) Handles btnEditMessage.Click
        Try
            ' With nothing selected, SelectedItems(0) throws and the Catch below ignores it, so
            ' the click does nothing.
            With DirectCast(lstMessages.SelectedItems(0).Tag, _Message)
                If .MessageID > 0 Then
                    ' btnDelMessage is enabled only for messages not in use (see ToggleControls),
                    ' so only those open in the editor and the rest are just viewed.
                    If btnDelMessage.Enabled Then
                        editMessage(DirectCast(lstMessages.SelectedItems(0).Tag, _Message))
                    Else
                        viewMessage(DirectCast(lstMessages.SelectedItems(0).Tag, _Message))
                    End If

                End If
            End With
        Catch ex As Exception
            'Do nothing
        End Try
    End Sub

    Private Sub btnSendMessage_Click(sender As Object, e As System.EventArgs) Handles btnSendMessage.Click
        If lstMessages.SelectedItems.Count > 0 Then
            With DirectCast(lstMessages.SelectedItems(0).Tag, _Message)
                If .MessageID > 0 Then
                    ' The message goes to the current target; the button is enabled only when a
                    ' real target is selected.
                    sendMessage(DirectCast(lstMessages.SelectedItems(0).Tag, _Message), m_ID, m_ItemType)
                    ' The event makes the list reload, so the status column shows the message as
                    ' sent.
                    RaiseEvent MessageChanged(DirectCast(lstMessages.SelectedItems(0).Tag, _Message))
                End If
            End With
        End If
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As System.EventArgs) Handles btnRefresh.Click
        ' The earlier row is selected again only when the panel has content, so the open view
        ' stays in step with the list; while the flag is set, reselection does not rebuild the
        ' panel.
        m_ItemEdit = pnlMessage.Controls.Count > 0
        loadMessagesList()
        m_ItemEdit = Nothing
    End Sub

    Private Sub btnDeleteResponses_Click(sender As Object, e As System.EventArgs) Handles btnDeleteResponses.Click
        If lstMessages.SelectedItems.Count > 0 Then
            With DirectCast(lstMessages.SelectedItems(0).Tag, _Message)
                If .MessageID > 0 Then
                    ' For each response not yet answered, a RunScript command is sent to its
                    ' computer with a file path built from the ResponseID, before the responses
                    ' are deleted from the store.
                    For Each response As _Response In getNotResponded(DirectCast(lstMessages.SelectedItems(0).Tag, _Message).MessageID)
                        sendCommand(response.ComputerID, Command.RunScript, "%ALLUSERSPROFILE%\Evvalin\Inbox\Msg_" & response.ResponseID & ".xml", -1, False, 0, "", False, False, False, 0, 0, "", "", 0)
                    Next
                    If deleteResponses(DirectCast(lstMessages.SelectedItems(0).Tag, _Message).MessageID) Then
                        RaiseEvent MessageChanged(DirectCast(lstMessages.SelectedItems(0).Tag, _Message))
                    End If
                End If
            End With
        End If
    End Sub

#Region "Functions"

    Private Sub viewResponses(ByVal message As _Message)
        pnlMessage.Controls.Clear()

        Dim uc As New ucResponses()
        pnlMessage.Controls.Add(uc)
        uc.Dock = DockStyle.Fill
        uc.Message = message
        ' The panel keeps the child control; only the local reference is released.
        uc = Nothing
    End Sub

    Private Sub viewMessage(ByVal message As _Message)
        pnlMessage.Controls.Clear()

        Dim uc As New ucMessage()
        pnlMessage.Controls.Add(uc)
        uc.Dock = DockStyle.Fill
        uc.Message = message
        uc = Nothing
    End Sub

    Private Sub newMessage()
        pnlMessage.Controls.Clear()

        Dim uc As New ucMessageEditor()
        pnlMessage.Controls.Add(uc)
        ' Each editor is hooked to MessageSaved so that a save reloads the list and resets the
        ' panel.
        AddHandler uc.MessageSaved, AddressOf ucMessages_MessageSaved
        uc.Dock = DockStyle.Fill

        Dim msg As New _Message
        ' A new message starts with an empty question list, not Nothing.
        msg.Questions = New ArrayList
        uc.Message = msg
        msg = Nothing

        uc = Nothing
        ToggleMessagePanel(pnlMessage.Controls.Count > 0)
    End Sub

    Private Sub editMessage(ByVal message As _Message)
        pnlMessage.Controls.Clear()

        Dim uc As New ucMessageEditor()
        pnlMessage.Controls.Add(uc)
        AddHandler uc.MessageSaved, AddressOf ucMessages_MessageSaved
        uc.Dock = DockStyle.Fill

        uc.Message = message

        uc = Nothing
    End Sub

    Private Sub ucMessages_MessageSaved(ByVal sender As Object)
        ' MessageChanged is raised only when the editor passes a _Message.
        If TypeOf sender Is _Message Then
            RaiseEvent MessageChanged(sender)
        End If
        ' With no argument, showPanel is False, so the panel is hidden unless a list row is still
        ' selected.
        ToggleMessagePanel()
    End Sub

    ''' <summary>
    ''' Because the event is Shared, a raise from any instance reaches this handler in every
    ''' instance that subscribed.
    ''' </summary>
    Private Sub ucMessages_MessageChanged(ByVal sender As Object) Handles Me.MessageChanged
        If Not TypeOf sender Is _Message Then Exit Sub 'Not a valid message to edit
        If pnlMessage.Controls.Count > 0 Then
            If TypeOf pnlMessage.Controls(0) Is ucMessage Then
                ' The earlier row is selected again only if the panel shows a different message
                ' from the one that changed. If it shows the same message (for example 5 and 5),
                ' the flag is False and the reload leaves it unselected.
                m_ItemEdit = (DirectCast(pnlMessage.Controls(0), ucMessage).Message.MessageID <> DirectCast(sender, _Message).MessageID)
            ElseIf TypeOf pnlMessage.Controls(0) Is ucMessageEditor Then
                m_ItemEdit = (DirectCast(DirectCast(pnlMessage.Controls(0), ucMessageEditor).Message, _Message).MessageID <> DirectCast(sender, _Message).MessageID)
            End If
        End If
        loadMessagesList()
        m_ItemEdit = Nothing
    End Sub

    Private Function CheckForSave() As Boolean
        If pnlMessage.Controls.Count > 0 Then
            For Each ctrl As Control In pnlMessage.Controls
                ' Only an editor with Save enabled, meaning unsaved changes, triggers the prompt.
                If TypeOf ctrl Is ucMessageEditor AndAlso DirectCast(ctrl, ucMessageEditor).btnSave.Enabled Then
                    If MsgBox("Do you want to Save this message before proceeding?", vbYesNo, "Save the current message?") = vbYes Then
                        DirectCast(ctrl, ucMessageEditor).Save()
                        ' True tells the caller to stop; answering No returns False and the caller
                        ' goes on, dropping the edits.
                        Return True
                    End If
                End If
            Next
        End If
        Return False
    End Function

    Private Sub ToggleControls()
        If lstMessages.SelectedItems.Count > 0 Then
            ' Messages in use can no longer be deleted or edited, but their responses can be
            ' deleted.
            If messageInUse(DirectCast(lstMessages.SelectedItems(0).Tag, _Message).MessageID) Then
                btnDelMessage.Enabled = False
                btnEditMessage.Enabled = False
                btnDeleteResponses.Enabled = True
            Else
                btnDelMessage.Enabled = True
                btnEditMessage.Enabled = True
                btnDeleteResponses.Enabled = False
            End If
            ' Index 0 is the "Not Selected" entry, so sending needs a real target.
            btnSendMessage.Enabled = cbxItemID.SelectedIndex > 0
        Else
            btnDelMessage.Enabled = False
            btnSendMessage.Enabled = False
            btnEditMessage.Enabled = False
            btnDeleteResponses.Enabled = False
        End If
    End Sub

    Private Sub ToggleItems()
        cbxItemID.Items.Clear()
        ' Each entry is text, a null character and an ID. This first entry carries ID 0.
        cbxItemID.Items.Add("Not Selected" & ControlChars.NullChar & "0")
        Select Case m_ItemType
            Case LTItemType.Group
                cbxItemID.Items.AddRange(getGroupsList.ToArray)
            Case LTItemType.Client
                cbxItemID.Items.AddRange(getClientsList.ToArray)
            Case LTItemType.Location
                cbxItemID.Items.AddRange(getLocationsList.ToArray)
            Case LTItemType.Computer
                cbxItemID.Items.AddRange(getComputersList.ToArray)
            ' Device adds no entries, leaving only "Not Selected".
            Case LTItemType.Device
        End Select
        For Each itm As Object In cbxItemID.Items
            ' The match is on the exact suffix of null plus ID. With m_ID = 12, an entry ending in
            ' null and "112" does not match, because the character before "12" must be the null.
            ' With m_ID = 0, the first entry matches.
            If itm.ToString.EndsWith(ControlChars.NullChar & m_ID) Then
                cbxItemID.SelectedIndex = cbxItemID.Items.IndexOf(itm)
                Exit For
            End If
        Next
        setSendTip()
    End Sub

    Private Sub ToggleMessagePanel(Optional ByVal showPanel As Boolean = Nothing)
        ' The default Nothing equals False, so the split view is shown only with a selected row or
        ' an explicit True.
        If lstMessages.SelectedItems.Count > 0 OrElse showPanel Then
            With lstMessages
                .Visible = True
                .Dock = DockStyle.Top
                ' Docking follows z-order, so the control brought to the front last, pnlMessage
                ' here, fills the space left by the list and the splitter.
                .BringToFront()
            End With
            With Splitter1
                .Visible = True
                .Dock = DockStyle.Top
                .BringToFront()
            End With
            With pnlMessage
                .Visible = True
                .Dock = DockStyle.Fill
                .BringToFront()
            End With
        Else
            With lstMessages
                .Visible = True
                ' With no message showing, the list fills the whole control and the splitter and
                ' panel are hidden.
                .Dock = DockStyle.Fill
                .BringToFront()
            End With
            With Splitter1
                .Visible = False
                .Dock = DockStyle.Bottom
                .BringToFront()
            End With
            With pnlMessage
                .Visible = False
                .Dock = DockStyle.Bottom
                .BringToFront()
            End With
        End If
    End Sub

    Private Sub setSendTip()
        ' The target's name is appended; Client and Location lookups fall back to "Not Selected".
        btnSendMessage.ToolTipText = "Send Message" & ControlChars.NewLine & "Click to Send the Selected Message to "
        Select Case m_ItemType
            Case LTItemType.Group
                btnSendMessage.ToolTipText &= getGroupName(m_ID)
            Case LTItemType.Client
                btnSendMessage.ToolTipText &= getClientName(m_ID, "Not Selected")
            Case LTItemType.Location
                btnSendMessage.ToolTipText &= getLocationName(m_ID, "Not Selected")
            Case LTItemType.Computer
                btnSendMessage.ToolTipText &= getComputerName(m_ID)
            Case LTItemType.Device
        End Select
    End Sub

    Friend Sub loadMessagesList()
        Dim selIndex As Integer = -1
        Dim selID As Integer = 0
        Dim count As Integer = 0
        Dim msg As _Message
        If lstMessages.SelectedItems.Count > 0 Then
            ' selIndex only records that a row was selected. The row is found again by MessageID,
            ' since the order may change on reload.
            selIndex = lstMessages.SelectedItems(0).Index
            selID = DirectCast(lstMessages.SelectedItems(0).Tag, _Message).MessageID
        End If
        lstMessages.Items.Clear()

        Dim AllMessages As ArrayList = New ArrayList
        ' A positive m_ID filters the messages by the current target; otherwise all messages are
        ' loaded.
        If m_ID > 0 Then
            AllMessages = getMessages(m_ID, m_ItemType)
        Else
            AllMessages = getMessages()
        End If
        ' Progress runs from 0 of N, then 1..N as each message is added, and ends with (0, 0) and
        ' an empty status as a reset.
        RaiseEvent ProgressChanged(0, AllMessages.Count)
        RaiseEvent StatusChanged("Loading " & AllMessages.Count & " Message(s).")
        count = 1
        For Each msg In AllMessages
            RaiseEvent ProgressChanged(count, AllMessages.Count)
            RaiseEvent StatusChanged("Adding the Message : " & msg.Name)
            ' The questions are loaded for each message here, because the status column and the
            ' views need them.
            msg.Questions = getQuestions(msg.MessageID)

            With lstMessages.Items.Add(msg.MessageID)
                .SubItems.Add(msg.Name)
                .SubItems.Add(msg.Subject)
                .SubItems.Add(msg.From)
                .Tag = msg
                ' Messages in use are grayed. Counts are shown only when the slow-link setting is
                ' off and ServerName does not start with "http"; otherwise the row just reads
                ' "Sent".
                If messageInUse(msg.MessageID) Then
                    .ForeColor = Color.Gray
                    If (Not objConfig.SlowLink) AndAlso (Not objConfig.ServerName.StartsWith("http")) Then
                        If msg.Questions.Count > 0 Then
                            ' With questions, answered responses are counted, for example "3 of 10
                            ' Messages Answered." Without them, getResponseDeleted is counted as
                            ' viewed.
                            .SubItems.Add(getResponseCount(msg.MessageID, 1) & " of " & getTotalResponseCount(msg.MessageID) & " Messages Answered.")
                        Else
                            .SubItems.Add(getResponseDeleted(msg.MessageID) & " of " & getTotalResponseCount(msg.MessageID) & " Messages Viewed.")
                        End If
                    Else
                        .SubItems.Add("Sent")
                    End If
                Else
                    .SubItems.Add("Not Sent")
                End If
            End With
            count += 1
        Next
        ' While the panel keeps its content, the row it shows is selected again.
        If m_ItemEdit AndAlso selIndex >= 0 Then
            For Each itm As ListViewItem In lstMessages.Items
                If DirectCast(itm.Tag, _Message).MessageID = selID Then
                    itm.Selected = True
                    Exit For
                End If
            Next
        End If
        count = Nothing
        RaiseEvent ProgressChanged(0, 0)
        RaiseEvent StatusChanged("")
        AllMessages.Clear()
        AllMessages = Nothing
    End Sub

#End Region

#Region "Custom Properties"

    ''' <summary>
    ''' Setting the property reloads the whole control through Initialize. This does nothing if
    ''' m_ItemEdit is set at that moment.
    ''' </summary>
    Friend Property ItemType() As LTItemType
        Get
            Return m_ItemType
        End Get
        Set(ByVal value As LTItemType)
            m_ItemType = value
            Initialize()
        End Set
    End Property

    Friend Property ID() As Integer
        Get
            Return m_ID
        End Get
        Set(ByVal value As Integer)
            ' The combo boxes and the list are rebuilt for the new target; Initialize exits early
            ' if m_ItemEdit is set.
            m_ID = value
            Initialize()
        End Set
    End Property

#End Region

End Class
