Imports EvvaLin.Interfaces

''' <summary>
''' The "Virtual Telnet/SSH" console of a computer (frmOutput's tab and the computer screen's
''' TelnetSSHModal). The session runs on the computer's agent: Connect queues VirtualTelnetOpen
''' (or VirtualSshOpen) with "host|port" and the agent answers with the session id; each line typed
''' is queued as SendRaw (SendSecure when "Hide input" is checked, for passwords) with
''' "session|text"; Disconnect queues Close. The agent's output of each command is read back from
''' the commands table once its status reaches 3 (done) or 4 (failed) and added to the screen.
''' </summary>
Public Class ucTelnetConsole
    Inherits System.Windows.Forms.UserControl

    Private ReadOnly cbxProtocol As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 70}
    Private ReadOnly txtHost As New TextBox With {.Width = 160, .Text = "localhost"}
    Private ReadOnly nudPort As New NumericUpDown With {.Minimum = 1, .Maximum = 65535, .Value = 23, .Width = 70}
    Private ReadOnly btnConnect As New Button With {.Text = "Connect", .AutoSize = True}
    Private ReadOnly btnDisconnect As New Button With {.Text = "Disconnect", .AutoSize = True, .Enabled = False}
    Private ReadOnly chkSecure As New CheckBox With {.Text = "Hide input", .AutoSize = True}
    Private ReadOnly txtOutput As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill,
                                                     .BackColor = Color.Black, .ForeColor = Color.LightGray, .Font = New Font("Courier New", 9.0!)}
    Private ReadOnly txtInput As New TextBox With {.Dock = DockStyle.Bottom, .Enabled = False}
    Private WithEvents tmrPoll As New System.Windows.Forms.Timer With {.Interval = 1000}

    Private m_db As db
    Private m_ComputerID As Integer
    Private m_SessionID As String = ""
    Private m_OpenCmdID As Integer
    ' Commands sent and not yet answered, with what to show for them.
    Private ReadOnly m_Pending As New Dictionary(Of Integer, String)

    Public Sub New()
        cbxProtocol.Items.AddRange(New Object() {"Telnet", "SSH"})
        cbxProtocol.SelectedIndex = 0
        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True, .WrapContents = False}
        bar.Controls.AddRange(New Control() {cbxProtocol, New Label With {.Text = "Host", .AutoSize = True, .Padding = New Padding(0, 6, 0, 0)}, txtHost,
                                             New Label With {.Text = "Port", .AutoSize = True, .Padding = New Padding(0, 6, 0, 0)}, nudPort,
                                             btnConnect, btnDisconnect, chkSecure})
        Controls.Add(txtOutput)
        Controls.Add(txtInput)
        Controls.Add(bar)
        AddHandler cbxProtocol.SelectedIndexChanged, Sub() nudPort.Value = If(IsSsh, 22, 23)
        AddHandler btnConnect.Click, AddressOf btnConnect_Click
        AddHandler btnDisconnect.Click, AddressOf btnDisconnect_Click
        AddHandler txtInput.KeyDown, AddressOf txtInput_KeyDown
    End Sub

    Private ReadOnly Property IsSsh As Boolean
        Get
            Return cbxProtocol.SelectedIndex = 1
        End Get
    End Property

    ''' <summary>
    ''' Binds the console to a computer; frmOutput calls it once, when the tab is first shown.
    ''' </summary>
    Public Sub InitializeTelnetTab(ByVal database As db, ByVal computerID As Integer)
        m_db = database
        m_ComputerID = computerID
        m_SessionID = ""
        m_Pending.Clear()
        txtOutput.Clear()
        Dim name As String = m_db.ParameterizedScalar(Query("SELECT `Name` FROM `computers` WHERE `ComputerID`=@id;", "@id", computerID.ToString()), "")
        AddOutput(String.Format("Virtual Telnet/SSH through the agent of {0} ({1}).", name, computerID))
        tmrPoll.Start()
    End Sub

    Private Shared Function Query(sql As String, ParamArray nameValues() As String) As ParameterizedQuery
        Dim q As New ParameterizedQuery With {.Query = sql}
        For i As Integer = 0 To nameValues.Length - 2 Step 2
            q.Parameters.Add(New QueryParameter(nameValues(i), nameValues(i + 1)))
        Next
        Return q
    End Function

    ''' <summary>
    ''' Queues a command for the computer; returns its CmdID, or 0 when it could not be queued.
    ''' </summary>
    Private Function QueueCommand(command As modEnums.RemoteCommandIDs, parameters As String) As Integer
        If m_db Is Nothing Then Return 0
        Dim id As String = m_db.ParameterizedScalar(Query("INSERT INTO `commands` (`ComputerID`,`Command`,`Parameters`,`Status`) VALUES (@computer,@command,@parameters,0); SELECT LAST_INSERT_ID();",
                                                          "@computer", m_ComputerID.ToString(), "@command", CInt(command).ToString(), "@parameters", parameters), "0")
        Dim cmdID As Integer
        Integer.TryParse(id, cmdID)
        If cmdID = 0 Then AddOutput("The command could not be queued.")
        Return cmdID
    End Function

    Private Sub btnConnect_Click(sender As Object, e As EventArgs)
        If txtHost.Text.Trim() = "" Then Exit Sub
        m_OpenCmdID = QueueCommand(If(IsSsh, modEnums.RemoteCommandIDs.VirtualSshOpen, modEnums.RemoteCommandIDs.VirtualTelnetOpen), txtHost.Text.Trim() & "|" & CInt(nudPort.Value))
        If m_OpenCmdID > 0 Then
            m_Pending(m_OpenCmdID) = ""
            AddOutput(String.Format("Connecting to {0}:{1}...", txtHost.Text.Trim(), nudPort.Value))
            btnConnect.Enabled = False
        End If
    End Sub

    Private Sub btnDisconnect_Click(sender As Object, e As EventArgs)
        If m_SessionID <> "" Then
            Dim cmdID As Integer = QueueCommand(If(IsSsh, modEnums.RemoteCommandIDs.VirtualSshClose, modEnums.RemoteCommandIDs.VirtualTelnetClose), m_SessionID)
            If cmdID > 0 Then m_Pending(cmdID) = ""
        End If
        SetConnected("")
        AddOutput("Disconnected.")
    End Sub

    Private Sub txtInput_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode <> Keys.Enter OrElse m_SessionID = "" Then Exit Sub
        e.SuppressKeyPress = True
        Dim command As modEnums.RemoteCommandIDs
        If IsSsh Then
            command = If(chkSecure.Checked, modEnums.RemoteCommandIDs.VirtualSshSendSecure, modEnums.RemoteCommandIDs.VirtualSshSendRaw)
        Else
            command = If(chkSecure.Checked, modEnums.RemoteCommandIDs.VirtualTelnetSendSecure, modEnums.RemoteCommandIDs.VirtualTelnetSendRaw)
        End If
        Dim cmdID As Integer = QueueCommand(command, m_SessionID & "|" & txtInput.Text)
        If cmdID > 0 Then m_Pending(cmdID) = If(chkSecure.Checked, "> ****", "> " & txtInput.Text)
        txtInput.Clear()
    End Sub

    ''' <summary>
    ''' Shows the answers of the commands that finished since the last tick.
    ''' </summary>
    Private Sub tmrPoll_Tick(sender As Object, e As EventArgs) Handles tmrPoll.Tick
        If m_db Is Nothing OrElse m_Pending.Count = 0 Then Exit Sub
        Dim ds As DataSet = m_db.ParameterizedQuery(Query("SELECT `CmdID`,`Status`,`Output` FROM `commands` WHERE `Status`>=3 AND FIND_IN_SET(`CmdID`,@ids);",
                                                          "@ids", String.Join(",", m_Pending.Keys)), False)
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Exit Sub
        For Each dr As DataRow In ds.Tables(0).Rows
            Dim cmdID As Integer = CInt(dr("CmdID"))
            Dim output As String = If(dr.IsNull("Output"), "", dr("Output").ToString())
            Dim failed As Boolean = CInt(dr("Status")) = 4
            If m_Pending.ContainsKey(cmdID) AndAlso m_Pending(cmdID) <> "" Then AddOutput(m_Pending(cmdID))
            m_Pending.Remove(cmdID)
            If cmdID = m_OpenCmdID Then
                m_OpenCmdID = 0
                If failed OrElse output.Trim() = "" Then
                    AddOutput("Connection failed. " & output)
                    SetConnected("")
                Else
                    ' The agent answers an open with the session id, then any banner.
                    Dim parts() As String = output.Split(New Char() {"|"c}, 2)
                    SetConnected(parts(0).Trim())
                    AddOutput(String.Format("Connected (session {0}).", m_SessionID))
                    If parts.Length > 1 Then AddOutput(parts(1))
                End If
            ElseIf failed Then
                AddOutput("Failed: " & output)
            ElseIf output <> "" Then
                AddOutput(output)
            End If
        Next
    End Sub

    Private Sub SetConnected(sessionID As String)
        m_SessionID = sessionID
        Dim connected As Boolean = sessionID <> ""
        btnConnect.Enabled = Not connected AndAlso m_OpenCmdID = 0
        btnDisconnect.Enabled = connected
        txtInput.Enabled = connected
        cbxProtocol.Enabled = Not connected
        If connected Then txtInput.Focus()
    End Sub

    Private Sub AddOutput(text As String)
        txtOutput.AppendText(text.Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf) & vbCrLf)
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then tmrPoll.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
