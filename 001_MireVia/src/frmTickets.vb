''' <summary>
''' The open tickets of a user (ticket owner), listed by ucTicketsList.
''' </summary>
Public Class frmTickets
    Inherits System.Windows.Forms.Form

    Friend WithEvents objTickets As ucTicketsList

    Private ReadOnly m_UserID As Integer

    Public Sub New(ByVal userID As Integer)
        MyBase.New()
        InitializeComponent()
        m_UserID = userID
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.objTickets = New ucTicketsList()
        Me.SuspendLayout()
        Me.objTickets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.objTickets.Name = "objTickets"
        Me.ClientSize = New System.Drawing.Size(900, 550)
        Me.Controls.Add(Me.objTickets)
        Me.Name = "frmTickets"
        Me.Text = "Tickets"
        Me.ResumeLayout(False)
    End Sub

    Private Sub frmTickets_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = getUserName(m_UserID) & " Tickets"
        objTickets.LoadTickets("Tickets.UserID = " & m_UserID & " And Tickets.Status < 6", "frmTickets Tickets")
    End Sub

End Class
