Imports EvvaLin.Interfaces

''' <summary>
''' Chat with the user of a computer: each line typed is sent to the agent as a ChatToUser
''' command; the user's answers come back as the output of that command.
''' </summary>
Public Class ucChat
    Inherits System.Windows.Forms.UserControl

    Private WithEvents txtHistory As TelnoNex
    Private WithEvents ctlInput As ucChatInput
    Private WithEvents tmrPoll As Timer
    Private m_ComputerID As Integer
    Private m_ConsoleID As Integer
    Private m_TicketID As Integer
    Private m_ShowHistory As Boolean
    Private m_ShowTimeStamps As Boolean
    Private m_ForceChatWindow As Boolean
    ' Commands sent and not answered yet.
    Private ReadOnly m_Pending As New List(Of Integer)

    Public Sub New()
        txtHistory = New TelnoNex With {.Dock = DockStyle.Fill, .ReadOnly = True, .Name = "txtHistory"}
        ctlInput = New ucChatInput With {.Dock = DockStyle.Bottom, .Height = 80, .Name = "ctlInput"}
        tmrPoll = New Timer With {.Interval = 3000}
        Me.Controls.Add(txtHistory)
        Me.Controls.Add(ctlInput)
    End Sub

    Public Property ComputerID As Integer
        Get
            Return m_ComputerID
        End Get
        Set(value As Integer)
            m_ComputerID = value
        End Set
    End Property

    Public Property ConsoleID As Integer
        Get
            Return m_ConsoleID
        End Get
        Set(value As Integer)
            m_ConsoleID = value
        End Set
    End Property

    ''' <summary>The ticket the chat belongs to (0 none); shown in the chat's heading.</summary>
    Public Property TicketID As Integer
        Get
            Return m_TicketID
        End Get
        Set(value As Integer)
            m_TicketID = value
        End Set
    End Property

    ''' <summary>Initialize lists the earlier chat lines of the computer.</summary>
    Public Property ShowHistory As Boolean
        Get
            Return m_ShowHistory
        End Get
        Set(value As Boolean)
            m_ShowHistory = value
        End Set
    End Property

    ''' <summary>Each line starts with the time it was sent or answered.</summary>
    Public Property ShowTimeStamps As Boolean
        Get
            Return m_ShowTimeStamps
        End Get
        Set(value As Boolean)
            m_ShowTimeStamps = value
        End Set
    End Property

    ''' <summary>An answer of the user brings the chat's window to the front.</summary>
    Public Property ForceChatWindow As Boolean
        Get
            Return m_ForceChatWindow
        End Get
        Set(value As Boolean)
            m_ForceChatWindow = value
        End Set
    End Property

    Private Sub AddLine(ByVal who As String, ByVal text As String, ByVal time As Date)
        txtHistory.AppendTextAsRtf(If(m_ShowTimeStamps, "[" & time.ToShortTimeString & "] ", "") & who & ": " & text & vbCrLf)
    End Sub

    ''' <summary>
    ''' Starts the chat: the input is enabled when a computer is set.
    ''' </summary>
    Public Sub Initialize()
        ctlInput.Enabled = m_ComputerID > 0
        txtHistory.Clear()
        txtHistory.AppendTextAsRtf("Chat with the user of computer " & m_ComputerID & If(m_TicketID > 0, " (Ticket #" & m_TicketID & ")", "") & vbCrLf)
        If m_ShowHistory AndAlso m_ComputerID > 0 Then
            ' The earlier chat commands of this computer: what was sent and what came back.
            Dim query As New ParameterizedQuery With {.Query = "SELECT Parameters, Output, Status FROM commands WHERE ComputerID=@cid AND Command=@cmd ORDER BY CmdID"}
            query.Parameters.Add(New QueryParameter("@cid", m_ComputerID.ToString()))
            query.Parameters.Add(New QueryParameter("@cmd", CInt(RemoteCommandIDs.ChatToUser).ToString()))
            Dim ds As DataSet = objdbfrm.ParameterizedQuery(query)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    txtHistory.AppendTextAsRtf("Me: " & Convert.ToString(dr("Parameters")) & vbCrLf)
                    If CInt(dr("Status")) > 2 AndAlso Convert.ToString(dr("Output")).Trim <> "" Then txtHistory.AppendTextAsRtf("User: " & Convert.ToString(dr("Output")).Trim & vbCrLf)
                Next
            End If
        End If
    End Sub

    Private Sub ctlInput_SendClicked(sender As Object, rtf As String) Handles ctlInput.SendClicked
        Dim text As String = ctlInput.txtInput.Text.Trim
        If text = "" OrElse m_ComputerID <= 0 Then Return
        Dim cmdId As Integer
        If sendCommand(m_ComputerID, RemoteCommandIDs.ChatToUser, text, m_ConsoleID, False, 0, "", False, False, False, 0, 0, "", "", cmdId) Then
            AddLine("Me", text, Now)
            If cmdId > 0 Then m_Pending.Add(cmdId)
            tmrPoll.Enabled = True
        End If
        ctlInput.Clear()
    End Sub

    ' Shows the answers of the commands that finished (status above 2).
    Private Sub tmrPoll_Tick(sender As Object, e As EventArgs) Handles tmrPoll.Tick
        For Each cmdId As Integer In m_Pending.ToList()
            Dim query As New ParameterizedQuery With {.Query = "SELECT Status, Output FROM commands WHERE CmdID=@id"}
            query.Parameters.Add(New QueryParameter("@id", cmdId.ToString()))
            Dim ds As DataSet = objdbfrm.ParameterizedQuery(query)
            If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Continue For
            If CInt(ds.Tables(0).Rows(0)("Status")) <= 2 Then Continue For
            Dim answer As String = Convert.ToString(ds.Tables(0).Rows(0)("Output")).Trim
            If answer <> "" Then
                AddLine("User", answer, Now)
                If m_ForceChatWindow AndAlso FindForm() IsNot Nothing Then FindForm().Activate()
            End If
            m_Pending.Remove(cmdId)
        Next
        If m_Pending.Count = 0 Then tmrPoll.Enabled = False
    End Sub

End Class
