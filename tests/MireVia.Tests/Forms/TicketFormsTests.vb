Imports System.Reflection
Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' The service desk windows: a ticket opens in the ticket window, Take gives it to the user and
''' opens it, Finish closes it; a new message is written in the message editor, saved, and sent to
''' the computers of one client.
''' </summary>
<Collection("Forms")>
Public Class TicketFormsTests
    Private Shared ReadOnly ComputerIds As Integer() = {99531, 99532, 99533}

    Public Sub New()
        SignInForForms()
        RemoveRows()
    End Sub

    Private Shared Sub RemoveRows()
        Run("DELETE d FROM ticketdata d JOIN tickets t ON t.TicketID = d.TicketID WHERE t.Subject = 'ttest printer jams'")
        Run("DELETE FROM timeslips WHERE Description IN ('ttest roller replaced', 'ttest roller cleaned')")
        Run("DELETE i FROM informationbase i JOIN tickets t ON t.TicketID = i.ID WHERE t.Subject = 'ttest printer jams'")
        Run("DROP TRIGGER IF EXISTS ttest_project_move_refused")
        Run("DELETE FROM projects WHERE Name = 'ttest project'")
        Run("DELETE FROM tickets WHERE Subject = 'ttest printer jams'")
        Run("DELETE r FROM msg_responses r JOIN msg_messages m ON m.MessageID = r.MessageID WHERE m.Name = 'ttest notice'")
        Run("DELETE FROM msg_messages WHERE Name = 'ttest notice'")
        Run("DELETE FROM commands WHERE ComputerID IN (@p0, @p1, @p2)", ComputerIds(0), ComputerIds(1), ComputerIds(2))
        Run("DELETE FROM computers WHERE ComputerID IN (@p0, @p1, @p2)", ComputerIds(0), ComputerIds(1), ComputerIds(2))
        Run("DELETE FROM clients WHERE Name LIKE 'ttest client %'")
    End Sub

    ''' <summary>
    ''' Gives back to the pool the connections the ticket window and CreateTicket keep open.
    ''' </summary>
    Private Shared Sub ReleaseConnections()
        modMain.objdbfrm.Close()
        modMain.objdbTik.Close()
    End Sub

    Private Shared Function NewClient(name As String) As Integer
        Return CInt(Run("INSERT INTO clients (Name) VALUES (@p0); SELECT LAST_INSERT_ID()", name))
    End Function

    <Fact>
    Public Sub TicketWindow_TakeGivesTheTicketToTheUserAndFinishClosesIt()
        Dim clientId As Integer = NewClient("ttest client a")
        ' A ticket as the ticket wizard makes it: the ticket and its request item.
        Dim ticketId As Integer = modTicket.CreateTicket(clientId, 0, 0, "ann@ttest.example", "", "ttest printer jams", 10, modMain.objdbTik.Conn)
        modTicket.CreateTicketItem(ticketId, 1, "The printer jams.", "", modMain.g_Permissions.User.UserID, clientId, 0, modMain.objdbTik.Conn)
        Dim userId As Integer = modMain.g_Permissions.User.UserID
        ' What the window reads from the session: the client in the cached client list, the
        ' add-ons (none: their loader, clsPlugin, needs WPF, which Mono lacks).
        Dim clientEntry As String = "ttest client a" & Chr(0) & clientId
        modMain.objCache.ClientList.Add(clientEntry)
        Dim noAddOns = DirectCast(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(clsPlugin)), clsPlugin)
        noAddOns.TabPlugin = New ArrayList
        modMain.objPlugin = noAddOns
        Try
            Using frm As New frmNTicket(ticketId, userId), closer As New DialogCloser()
                ShowWindow(frm)
                frm.tsbTake.PerformClick()
                Assert.Equal(New Object() {userId, 2}, New Object() {CInt(Run("SELECT UserID FROM tickets WHERE TicketID = @p0", ticketId)), CInt(Run("SELECT Status FROM tickets WHERE TicketID = @p0", ticketId))})

                frm.tsbFinish.PerformClick()
                Using finish = CType(modMain.g_OpenWindows.List(frm.tsbFinish.Text & ticketId), frmTicketData)
                    finish.Editor.Text = "ttest roller replaced"
                    ToolBarClick(finish.tbControl, finish.tbControl.Buttons.Cast(Of ToolBarButton)().First(Function(b) b.Text = "Save" OrElse b.Text = "Send").Text)
                End Using
                Assert.Equal(4, CInt(Run("SELECT Status FROM tickets WHERE TicketID = @p0", ticketId)))
                Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM ticketdata WHERE TicketID = @p0 AND DataType = 6", ticketId)))
            End Using
        Finally
            modMain.objPlugin = Nothing
            modMain.objCache.ClientList.Remove(clientEntry)
        End Try
    End Sub

    <Fact>
    Public Sub TicketWindow_ShowsAnArticleOfOneClientAsAnArticleNotPublic()
        Dim clientId As Integer = NewClient("ttest client a")
        Dim ticketId As Integer = modTicket.CreateTicket(clientId, 0, 0, "ann@ttest.example", "", "ttest printer jams", 10, modMain.objdbTik.Conn)
        Run("INSERT INTO informationbase (ID, Title, Article, ClientLimited, Importance) VALUES (@p0, 'ttest printer jams', 1, @p1, 5)", ticketId, clientId)
        modMain.objPlugin = LoaderWithoutAddOns()
        Try
            Using frm As New frmNTicket(ticketId, modMain.g_Permissions.User.UserID), closer As New DialogCloser()
                ShowWindow(frm)
                frm.TabControl1.SelectedTab = frm.tbpInfo
                Assert.Equal({True, False}, {frm.chkInfoArticle.Checked, frm.chkInfoPublic.Checked})
            End Using
        Finally
            modMain.objPlugin = Nothing
            ReleaseConnections()
        End Try
    End Sub

    <Fact>
    Public Sub TicketWindow_ItemWhoseAttachmentEndsItsTextOpensWithTheFile()
        Dim clientId As Integer = NewClient("ttest client a")
        Dim ticketId As Integer = modTicket.CreateTicket(clientId, 0, 0, "ann@ttest.example", "", "ttest printer jams", 10, modMain.objdbTik.Conn)
        Dim itemId As Integer = CInt(Run("INSERT INTO ticketdata (TicketID, DataType, Data, Attachment) VALUES (@p0, 2, @p1, 'log'); SELECT LAST_INSERT_ID()", ticketId, "The log is attached.<-Message Headers-><-Attachment->" & vbCrLf & "jam.log" & vbCrLf))
        modMain.objPlugin = LoaderWithoutAddOns()
        Try
            Using frm As New frmNTicket(ticketId, modMain.g_Permissions.User.UserID), closer As New DialogCloser()
                ShowWindow(frm)
                frm.TabControl1.SelectedTab = frm.tbpItems
                frm.lstTicketData.Items.Cast(Of ListViewItem)().Single(Function(i) CStr(i.Tag) = CStr(itemId)).Selected = True
                GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm.lstTicketData, {EventArgs.Empty})
                Using item = CType(modMain.g_OpenWindows.List(CStr(itemId)), frmTicketData)
                    Assert.Equal("jam.log", item.lblAttach.Text)
                End Using
            End Using
        Finally
            modMain.objPlugin = Nothing
            ReleaseConnections()
        End Try
    End Sub

    <Fact>
    Public Sub TicketWindow_YesToSaveTimeDataSavesTheTypedSlipBeforeAnotherOpens()
        Dim clientId As Integer = NewClient("ttest client a")
        Dim ticketId As Integer = modTicket.CreateTicket(clientId, 0, 0, "ann@ttest.example", "", "ttest printer jams", 10, modMain.objdbTik.Conn)
        Dim otherSlip As Integer = CInt(Run("INSERT INTO timeslips (TicketID, Hours, Description, Date) VALUES (@p0, 2, 'ttest roller replaced', NOW()); SELECT LAST_INSERT_ID()", ticketId))
        Dim saveWarning As Object = modMain.objConfig.Windows("SaveWarning")
        modMain.objConfig.Windows("SaveWarning") = True
        modMain.objPlugin = LoaderWithoutAddOns()
        Try
            Using frm As New frmNTicket(ticketId, modMain.g_Permissions.User.UserID), closer As New DialogCloser(DialogResult.Yes)
                ShowWindow(frm)
                frm.TabControl1.SelectedTab = frm.tbpTime
                frm.txtTimeHours.Text = "1"
                frm.txtTimeDesc.Text = "ttest roller cleaned"
                frm.lstTimeSheet.Items.Cast(Of ListViewItem)().Single(Function(i) CStr(i.Tag) = CStr(otherSlip)).Selected = True
                Application.DoEvents()
                Assert.Equal("ttest roller replaced", frm.txtTimeDesc.Text)
            End Using
            Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM timeslips WHERE TicketID = @p0 AND Description = 'ttest roller cleaned'", ticketId)))
        Finally
            modMain.objPlugin = Nothing
            ReleaseConnections()
            modMain.objConfig.Windows("SaveWarning") = saveWarning
        End Try
    End Sub

    <Fact>
    Public Sub LegacyTicketWindow_CombineWhoseProjectMoveFailsSaysSoAndStaysOpen()
        Dim clientId As Integer = NewClient("ttest client a")
        Dim fromId As Integer = modTicket.CreateTicket(clientId, 0, 0, "ann@ttest.example", "", "ttest printer jams", 10, modMain.objdbTik.Conn)
        Dim intoId As Integer = modTicket.CreateTicket(clientId, 0, 0, "ann@ttest.example", "", "ttest printer jams", 10, modMain.objdbTik.Conn)
        Run("INSERT INTO projects (Name, TicketID) VALUES ('ttest project', @p0)", fromId)
        ' The database refuses to move the project, as a lost connection or a lock timeout would.
        Run("CREATE TRIGGER ttest_project_move_refused BEFORE UPDATE ON projects FOR EACH ROW BEGIN IF NEW.TicketID = " & intoId & " THEN SIGNAL SQLSTATE '45000'; END IF; END")
        modMain.objPlugin = LoaderWithoutAddOns()
        Try
            Using frm As New frmTicket(fromId, modMain.g_Permissions.User.UserID), closer As New DialogCloser(DialogResult.Yes), answer As New Timer With {.Interval = 100}
                AddHandler answer.Tick, Sub()
                                            For Each f In Application.OpenForms.OfType(Of frmInputBox)().ToList()
                                                f.txtInput.Text = CStr(intoId)
                                                f.DialogResult = DialogResult.OK
                                            Next
                                        End Sub
                answer.Start()
                ShowWindow(frm)
                frm.MenuItem13.PerformClick()
                ' The question and then the error were shown; the ticket stays open and is not closed as combined.
                Assert.Equal({2, 0}, {closer.Closed, If(frm.IsDisposed, 1, 0)})
                Assert.NotEqual(6, CInt(Run("SELECT Status FROM tickets WHERE TicketID = @p0", fromId)))
            End Using
        Finally
            Run("DROP TRIGGER IF EXISTS ttest_project_move_refused")
            modMain.objPlugin = Nothing
            ReleaseConnections()
        End Try
    End Sub

    <Fact>
    Public Sub Messages_NewMessageIsSavedAndSentToTheComputersOfOneClient()
        Dim clientA As Integer = NewClient("ttest client a")
        Dim clientB As Integer = NewClient("ttest client b")
        Run("INSERT INTO computers (ComputerID, ClientID, Name) VALUES (@p0, @p3, 'ttest-a1'), (@p1, @p3, 'ttest-a2'), (@p2, @p4, 'ttest-b1')", ComputerIds(0), ComputerIds(1), ComputerIds(2), clientA, clientB)
        ' The client in the cached client list, as the target list reads it.
        Dim clientEntry As String = "ttest client a" & Chr(0) & clientA
        modMain.objCache.ClientList.Add(clientEntry)
        Try
            Using host As New Form(), uc As New ucMessages(0, 3), closer As New DialogCloser()
                host.Controls.Add(uc)
                ShowWindow(host)
                uc.btnNewMessage.PerformClick()
                Dim editor = uc.pnlMessage.Controls.OfType(Of ucMessageEditor)().Single()
                editor.txtName.Text = "ttest notice"
                editor.txtSubject.Text = "Printer maintenance"
                ' What the user types raises ItemChanged, which enables Save.
                GetType(Control).GetMethod("OnKeyUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(editor.txtSubject, {New KeyEventArgs(Keys.E)})
                editor.btnSave.PerformClick()

                uc.lstMessages.Items.Cast(Of ListViewItem)().Single(Function(i) i.SubItems(1).Text = "ttest notice").Selected = True
                uc.cbxItemType.SelectedIndex = uc.cbxItemType.Items.IndexOf("Client")
                uc.cbxItemID.SelectedIndex = Enumerable.Range(0, uc.cbxItemID.Items.Count).First(Function(i) uc.cbxItemID.Items(i).ToString().EndsWith(vbNullChar & clientA))
                uc.btnSendMessage.PerformClick()
            End Using
        Finally
            modMain.objCache.ClientList.Remove(clientEntry)
        End Try
        Dim sent = New List(Of Integer)
        For Each id As Integer In ComputerIds
            sent.AddRange(Enumerable.Repeat(id, CInt(Run("SELECT COUNT(*) FROM msg_responses r JOIN msg_messages m ON m.MessageID = r.MessageID WHERE m.Name = 'ttest notice' AND r.ComputerID = @p0 AND r.Status = 0", id))))
        Next
        Assert.Equal({ComputerIds(0), ComputerIds(1)}, sent.ToArray())
    End Sub

    <Fact>
    Public Sub Messages_QuestionShowsOnlyTheSavedAnswer()
        Using host As New Form(), q As New ucQuestion()
            host.Controls.Add(q)
            ShowWindow(host)
            q.Question = New modMessage._Question With {.Type = modEnums.QuestionType.CheckBox, .TypeData = "One~1|Ten~10", .Answer = "10"}
            Dim boxes = q.pnlOptions.Controls.OfType(Of CheckBox)().ToDictionary(Function(c) c.Text, Function(c) c.Checked)
            Assert.False(boxes("One"))
            Assert.True(boxes("Ten"))
            q.Question = New modMessage._Question With {.Type = modEnums.QuestionType.DropDownList, .TypeData = "Red~R|Blue~B", .Answer = "B"}
            Assert.Equal(1, q.pnlOptions.Controls.OfType(Of ComboBox)().Single().SelectedIndex)
        End Using
    End Sub
End Class
