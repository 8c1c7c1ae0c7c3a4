Imports System.IO
Imports EvvaLin.Interfaces

' Handlers and helpers of the computer screen that its other parts call and no part holds.
Partial Public Class frmOutput

#Region "Tool bar"

    ' Shows or hides a tool bar button together with its splitter.
    Private Sub toggleButtons(ByVal objButton As Button, ByVal objSplitBar As Splitter)
        objButton.Visible = Not objButton.Visible
        If objSplitBar IsNot Nothing Then objSplitBar.Visible = objButton.Visible
    End Sub

    ' Steps the FasTalk button through its images while FasTalk is on.
    Private Sub cycleFastTalkIMG()
        If imgFastTalk.Images.Count = 0 Then Return
        m_FastTalkIMG = (m_FastTalkIMG + 1) Mod imgFastTalk.Images.Count
        btnFasTalk.Image = imgFastTalk.Images(m_FastTalkIMG)
    End Sub

    ' FasTalk on/off: command 35 with "1" turns it on, "0" turns it off.
    Private Sub btnFastTalk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFasTalk.Click
        sendCommand(ComputerID, RemoteCommandIDs.FastTalk, If(m_bFastTalk, "0", "1"), -1, False, 0, "", False, False, False, 0, 0, "", "", 0)
        m_bFastTalk = Not m_bFastTalk
    End Sub

    ' Tool tips of the tool bar and of the screenshot (the window title).
    Private Sub refreshToolTips()
        ttMain.SetToolTip(btnRefresh, "Refresh")
        ttMain.SetToolTip(btnFasTalk, "FasTalk")
        ttMain.SetToolTip(btnShowHistory, "History")
        ttMain.SetToolTip(btnNetwork, "Network")
        ttMain.SetToolTip(btnRedirectors, "Redirectors")
        ttMain.SetToolTip(btnEvvalin, "EvvaLin")
        ttMain.SetToolTip(pbxScreenShot, m_strTitle)
        ttMain.SetToolTip(txtLastContact, "Last contact: " & txtLastContact.Text)
    End Sub

    ' The redirector menus of the Redirectors button; the basic one is offered when tunnels are
    ' not available and starts the same redirectors.
    Private ReadOnly Property RedirectorAgentSelector As MenuItem
        Get
            Return GetAgentRedirectorMenus(m_intComputerID)
        End Get
    End Property

    Private ReadOnly Property RedirectorAgentSelectorBasic As MenuItem
        Get
            Return GetAgentRedirectorMenus(m_intComputerID)
        End Get
    End Property

#End Region

#Region "Screenshot"

    ' Loads the computer's screenshot of the given user (0 the console) into the picture box.
    Friend Sub getScreenShot(ByVal computerID As Integer, ByVal userID As Integer)
        Try
            Dim data As Byte() = New clsPluginHost().getScreenShot(computerID, userID)
            If data Is Nothing OrElse data.Length = 0 Then
                pbxScreenShot.Image = Nothing
                Return
            End If
            Using ms As New MemoryStream(data)
                pbxScreenShot.Image = New Bitmap(Image.FromStream(ms))
            End Using
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> getScreenShot'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub RefreshSS(ByVal sender As Object, ByVal e As EventArgs)
        getScreenShot(m_intComputerID, m_ActiveUser)
    End Sub

    Private Sub saveScreenShot(ByVal sender As Object, ByVal e As EventArgs)
        If pbxScreenShot.Image Is Nothing Then Return
        Using dlg As New SaveFileDialog With {.Filter = "JPEG (*.jpg)|*.jpg", .FileName = m_strComputerName & ".jpg"}
            If dlg.ShowDialog(Me) = DialogResult.OK Then pbxScreenShot.Image.Save(dlg.FileName, Imaging.ImageFormat.Jpeg)
        End Using
    End Sub

#End Region

#Region "Summary"

    ' The contact combo: shows the selected contact; a change by the user (Tag 0) is saved on the computer.
    Private Sub cbxContacts_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxContacts.SelectedIndexChanged
        Try
            Dim contactId As Integer = GetIDFromCombo(cbxContacts)
            Dim query As New ParameterizedQuery With {.Query = "SELECT FirstName, LastName, Email, Phone, Cell, Fax FROM contacts WHERE ContactID=@id"}
            query.Parameters.Add(New QueryParameter("@id", contactId.ToString()))
            Dim ds As DataSet = objDB.ParameterizedQuery(query)
            Dim dr As DataRow = Nothing
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then dr = ds.Tables(0).Rows(0)
            txtCFN.Text = If(dr Is Nothing, "", dr("FirstName").ToString)
            txtCLN.Text = If(dr Is Nothing, "", dr("LastName").ToString)
            txtCEmail.Text = If(dr Is Nothing, "", dr("Email").ToString)
            txtCPhone.Text = If(dr Is Nothing, "", dr("Phone").ToString)
            txtCCell.Text = If(dr Is Nothing, "", dr("Cell").ToString)
            txtCFax.Text = If(dr Is Nothing, "", dr("Fax").ToString)
            If CInt(cbxContacts.Tag) = 0 AndAlso m_intComputerID > 0 Then
                Dim upd As New ParameterizedQuery With {.Query = "UPDATE computers SET ContactID=@contact WHERE ComputerID=@cid"}
                upd.Parameters.Add(New QueryParameter("@contact", contactId.ToString()))
                upd.Parameters.Add(New QueryParameter("@cid", m_intComputerID.ToString()))
                objDB.ParameterizedNonQuery(upd)
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> cbxContacts_SelectedIndexChanged'.  Message: " & ex.Message)
        End Try
    End Sub

    ' The CPU, memory and bandwidth gauges of the summary, from the computer's row.
    Private Sub FillGauges()
        Try
            Dim cpu, total, avail, bandwidth As Long
            Long.TryParse(HashText("CPUUsage"), cpu)
            Long.TryParse(HashText("TotalMemory"), total)
            Long.TryParse(HashText("MemoryAvail"), avail)
            Long.TryParse(HashText("bandwidth"), bandwidth)
            LtGCPU.MaxX = 100
            LtGCPU.XValue = cpu
            ltgMemory.MaxX = Math.Max(total, 1)
            ltgMemory.XValue = Math.Max(total - avail, 0)
            ltgBandwidth.MaxX = Math.Max(bandwidth, 1)
            ltgBandwidth.XValue = bandwidth
            LtGCPU.ShowGraph()
            ltgMemory.ShowGraph()
            ltgBandwidth.ShowGraph()
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> FillGauges'.  Message: " & ex.Message)
        End Try
    End Sub

    ' The hotfix list's menu: the command menus of the hotfix commands plus print/export/search.
    Private Sub AddHotfixMenus(ByVal lst As LabListView, ByVal forComputer As Boolean)
        If lst.ContextMenu Is Nothing Then lst.ContextMenu = New ContextMenu
        lst.ContextMenu.MenuItems.Add(New MenuItem("Refresh", Sub(s, a) FillHotfix()))
        lst.ContextMenu.MenuItems.Add(PrnMenu.CloneMenu())
        lst.ContextMenu.MenuItems.Add(ExcMenu.CloneMenu())
        lst.ContextMenu.MenuItems.Add(SearchMenu.CloneMenu())
        lst.ContextMenu.MenuItems.Add(CopyMenu.CloneMenu())
    End Sub

    ' Runs a program on the computer: asks for the command line and sends it as command 2 (execute).
    Private Sub runCommand(ByVal sender As Object, ByVal e As EventArgs)
        Dim cmdLine As String = Interaction.InputBox("Program to run on " & m_strComputerName & ":", "Run...")
        If cmdLine.Trim = "" Then Return
        sendCommand(ComputerID, RemoteCommandIDs.Execute, cmdLine, -1, False, 0, "", False, False, False, 0, 0, "", "", 0)
    End Sub

#End Region

#Region "Backup"

    ' Shows a backup job: its state and the history of its runs.
    Private Sub SetSPData(ByVal jobId As String)
        Try
            Dim query As New ParameterizedQuery With {.Query = "SELECT StartTime, BackupType, Source, Destination, EndTime, Status, Events FROM sphistory WHERE JobID=@job AND ComputerID=@cid ORDER BY StartTime DESC"}
            query.Parameters.Add(New QueryParameter("@job", jobId))
            query.Parameters.Add(New QueryParameter("@cid", m_intComputerID.ToString()))
            Dim ds As DataSet = objDB.ParameterizedQuery(query)
            Dim state As ListViewState = PrepareListView(lstJobDetails)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    With lstJobDetails.Items.Add(dr("StartTime").ToString & " - " & dr("EndTime").ToString)
                        .SubItems.Add(dr("BackupType").ToString)
                        .SubItems.Add(dr("Status").ToString)
                        .SubItems.Add(dr("Events").ToString)
                    End With
                Next
                If ds.Tables(0).Rows.Count > 0 Then
                    lblSource.Text = ds.Tables(0).Rows(0)("Source").ToString
                    lblDest.Text = ds.Tables(0).Rows(0)("Destination").ToString
                End If
            End If
            FinishListView(state, True)
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> SetSPData'.  Message: " & ex.Message)
        End Try
    End Sub

#End Region

End Class
